' Persists an instance's public read-write properties through Visual Basic's SaveSetting and
' GetSetting store, keyed by the executing assembly's title and a section name. Save and Load
' reflect over the runtime type, so properties a derived class adds are included, and each
' property goes through a branch for its type. String arrays are spread over a count key plus one
' key per element. Load uses each property's current value as the default, so values set before
' Load stay when nothing is stored.
Imports System.Reflection

Public Class SettingsTemplate
    ''' <summary>
    ''' Property names that Save and Load skip; isExcluded compares them case-sensitively.
    ''' </summary>
    Private m_Ignore As New List(Of String)
    Private _Title As String = ""


    Public ReadOnly Property Title() As String
        Get
            Return _Title
        End Get
    End Property


#Region "Settings for VariousSettings"

    Private _SubTitle As String
    Public Property SubTitle() As String
        Get
            Return _SubTitle
        End Get
        Set(ByVal value As String)
            _SubTitle = value
        End Set
    End Property

#End Region

#Region "Constructor"
    ''' <summary>
    ''' The executing assembly must carry an AssemblyTitle attribute, since element 0 of the
    ''' attribute array is read unchecked. That title becomes the application name and "Various" the
    ''' section for every key.
    ''' </summary>
    Sub New()
        Me.SubTitle = "Various"
        Dim thisAssembly As [Assembly] = [Assembly].GetExecutingAssembly()
        Dim TitleAttribute As AssemblyTitleAttribute = _
            CType(thisAssembly.GetCustomAttributes(GetType(AssemblyTitleAttribute), _
            False)(0), AssemblyTitleAttribute)
        _Title = TitleAttribute.Title.ToString()

        m_Ignore.Add("SubTitle")
        m_Ignore.Add("Title")

        _SubTitle = "Various"


    End Sub

#End Region


    Function isExcluded(ByVal sName As String) As Boolean
        For Each s As String In m_Ignore
            If s.Equals(sName) Then Return True
        Next
        Return False
    End Function


    ''' <summary>
    ''' Enum.GetUnderlyingType throws for a type that is not an enum, and the catch turns that case
    ''' into False.
    ''' </summary>
    Function isEnum(ByVal t As Type) As Boolean
        Dim result As Boolean = False
        Try
            Dim tt As Type = [Enum].GetUnderlyingType(t)
            If Not tt Is Nothing Then
                result = True
                Return result
            End If
            result = False
        Catch ex As Exception
            result = False
        End Try
        Return (result)
    End Function


    ''' <summary>
    ''' Stores each eligible property as a string under its own name: Booleans through
    ''' ConvertBooleanToInteger, enums as their Integer value, numbers and strings through ToString.
    ''' A string array {"x","y"} named Items writes Items_NUM=2, Items_0=x and Items_1=y. Properties
    ''' of any other type are skipped.
    ''' </summary>
    Public Sub Save()
        Dim v As Object = Nothing

        Dim t As Type
        t = Type.GetType(Me.GetType.FullName)

        Dim oProp As PropertyInfo = Nothing
        Dim bReturn As Boolean = False

        For Each oProp In Me.GetType.GetProperties
            bReturn = True
            If oProp.CanRead And oProp.CanWrite And Not Me.isExcluded(oProp.Name) Then
                v = oProp.GetValue(Me, Nothing)
                If oProp.PropertyType Is GetType(System.String()) Then
                    Dim iCount, z As Integer
                    iCount = CType(v, String()).Length

                    SaveVariousSet(oProp.Name & "_NUM", iCount.ToString)
                    For z = 0 To iCount - 1
                        SaveVariousSet(String.Format("{0}_{1}", oProp.Name, z), CType(v, String())(z))
                    Next
                ElseIf oProp.PropertyType Is GetType(String) Then
                    SaveVariousSet(oProp.Name, v.ToString)
                ElseIf oProp.PropertyType Is GetType(Boolean) Then
                    SaveVariousSet(oProp.Name, Binary.BinFunctions.ConvertBooleanToInteger(CType(v, Boolean)))
                ElseIf oProp.PropertyType Is GetType(Integer) Or oProp.PropertyType Is GetType(Byte) Or oProp.PropertyType Is GetType(Long) Then
                    SaveVariousSet(oProp.Name, v.ToString)
                ElseIf oProp.PropertyType Is GetType(Double) Or oProp.PropertyType Is GetType(Single) Or oProp.PropertyType Is GetType(Decimal) Then
                    SaveVariousSet(oProp.Name, v.ToString)
                ElseIf isEnum(oProp.PropertyType) Then
                    SaveVariousSet(oProp.Name, CInt(v).ToString)
                Else
                    bReturn = False
                End If
            Else
                bReturn = False
            End If
        Next
    End Sub


    ''' <summary>
    ''' Mirrors Save: each branch reads the stored string, using the current value as the default,
    ''' and converts it back to the property's type before setting it.
    ''' </summary>
    Public Sub Load()
        Dim v As Object = Nothing
        Dim ni As PropertyInfo = Nothing
        Dim t As Type
        t = Type.GetType(Me.GetType.FullName)
        Dim oProp As PropertyInfo = Nothing
        Dim bReturn As Boolean = False

        For Each oProp In Me.GetType.GetProperties
            bReturn = True
            If oProp.CanRead And oProp.CanWrite And Not Me.isExcluded(oProp.Name) Then
                v = oProp.GetValue(Me, Nothing)
                ni = Me.GetType.GetProperty(oProp.Name)
                If oProp.PropertyType Is GetType(String()) Then
                    ' The count comes from Items_NUM, defaulting to the current length, and
                    ' elements past the current array default to an empty string. With {"a","b"}
                    ' in memory and Items_NUM=3 stored, the result has three entries. A count of 0
                    ' gives an empty array through ReDim with upper bound -1.
                    Dim iMax As Integer = CInt(ReadVariousSet(oProp.Name & "_NUM", CType(v, String()).Length.ToString))
                    Dim sValues() As String
                    Dim i As Integer

                    ReDim sValues(iMax - 1)

                    For i = 0 To iMax - 1
                        If i < CType(v, String()).Length Then
                            sValues(i) = CType(ReadVariousSet(oProp.Name & "_" & i.ToString, CType(v, String())(i).ToString), String)
                        Else
                            sValues(i) = CType(ReadVariousSet(oProp.Name & "_" & i.ToString, ""), String)
                        End If
                    Next
                    v = sValues
                    ni.SetValue(Me, v, Nothing)
                ElseIf oProp.PropertyType Is GetType(String) Then
                    v = ReadVariousSet(oProp.Name, v.ToString)
                    ni.SetValue(Me, CType(v, String), Nothing)
                ElseIf oProp.PropertyType Is GetType(Boolean) Then
                    v = ReadVariousSet(oProp.Name, Binary.BinFunctions.ConvertBooleanToInteger(CType(v, Boolean)))
                    ni.SetValue(Me, Binary.BinFunctions.ConvertIntegerToBoolean(CType(v, Integer)), Nothing)
                ElseIf oProp.PropertyType Is GetType(Integer) Or oProp.PropertyType Is GetType(Byte) Or oProp.PropertyType Is GetType(Long) Then
                    v = ReadVariousSet(oProp.Name, v.ToString)
                    If oProp.PropertyType Is GetType(Byte) Then
                        ni.SetValue(Me, CType(v, Byte), Nothing)
                    ElseIf oProp.PropertyType Is GetType(Integer) Then
                        ni.SetValue(Me, CType(v, Integer), Nothing)
                    Else
                        ni.SetValue(Me, CType(v, Long), Nothing)
                    End If
                ElseIf oProp.PropertyType Is GetType(Double) Or oProp.PropertyType Is GetType(Single) Or oProp.PropertyType Is GetType(Decimal) Then
                    v = ReadVariousSet(oProp.Name, v.ToString)
                    If oProp.PropertyType Is GetType(Double) Then
                        ni.SetValue(Me, CType(v, Double), Nothing)
                    ElseIf oProp.PropertyType Is GetType(Single) Then
                        ni.SetValue(Me, CType(v, Single), Nothing)
                    ElseIf oProp.PropertyType Is GetType(Decimal) Then
                        ni.SetValue(Me, CType(v, Decimal), Nothing)
                    End If
                ElseIf isEnum(oProp.PropertyType) Then
                    ' The stored value is the enum's Integer, as written by Save with CInt.
                    v = ReadVariousSet(oProp.Name, v)
                    ni.SetValue(Me, CInt(v), Nothing)
                Else
                    bReturn = False
                End If
            Else
                bReturn = False
            End If
        Next
    End Sub

#Region "Write and read access to the Registry with additional Value"
    ''' <summary>
    ''' Every key lives under the assembly title and SubTitle, so changing SubTitle before Save or
    ''' Load switches to another section.
    ''' </summary>
    Public Sub SaveVariousSet(ByVal n As String, ByVal v As Object)
        Try
            SaveSetting(_Title, _SubTitle, n, CType(v, String))
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub

    Public Function ReadVariousSet(ByVal n As String, ByVal def As Object) As Object
        Try
            Return GetSetting(_Title, _SubTitle, n, CType(def, String))
        Catch ex As System.Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Removes one key from the same section.
    ''' </summary>
    Public Sub DeleteVariousSet(ByVal n As String)
        Try
            DeleteSetting(_Title, _SubTitle, n)
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "Tools für Error-Handling"
    ''' <summary>
    ''' Reports on the caller, since StackFrame(1) is the frame that called this method. It lists
    ''' the class, the method name and attributes, then one line per declared parameter with the
    ''' value at that position in parameterValues, or no value when fewer are passed. For a caller
    ''' Foo(a As Integer, b As String) passing only 5, a shows System.Int32 and 5, and b shows
    ''' System.String and an empty value.
    ''' </summary>
    Public Function GetCurrentClassAndMethod(ByVal innerException As Exception, ByRef oOrgClass As Object, _
                                            ByVal ParamArray parameterValues() As Object) As String

        ' A caller may pass Nothing explicitly for the ParamArray, and an empty array keeps the
        ' Length checks below working.
        If parameterValues Is Nothing Then
            parameterValues = New Object() {}
        End If
        Dim m_StringBuilder As Text.StringBuilder
        Dim m_StackFrame As StackFrame
        Dim m_InvokedMethod As MethodBase

        Dim m_ClassName As String = ""
        Dim m_MethodName As String = ""
        Dim m_Attributes As String = ""

        Dim m_ParameterInfo As ParameterInfo()

        m_StackFrame = New StackFrame(1)
        m_InvokedMethod = m_StackFrame.GetMethod
        m_ParameterInfo = m_InvokedMethod.GetParameters

        m_StringBuilder = New System.Text.StringBuilder
        m_ClassName = m_InvokedMethod.DeclaringType.Name
        m_MethodName = m_InvokedMethod.Name
        m_Attributes = m_InvokedMethod.Attributes.ToString

        m_StringBuilder.Append("Class: " & m_ClassName & ", Method: " & m_MethodName & " (Attributes: " & m_Attributes & ")" & vbCrLf & "Parameters: " & vbCrLf)

        If m_ParameterInfo.Length > 0 Or parameterValues.Length > 0 Then
        End If
        Dim m_ParameterInfoItem As ParameterInfo
        For Each m_ParameterInfoItem In m_ParameterInfo
            m_StringBuilder.Append("Name: " & m_ParameterInfoItem.Name & ", Type: " & _
                                   m_ParameterInfoItem.ParameterType.ToString & ", Value: " & _
                                   If(m_ParameterInfoItem.Position < parameterValues.Length, Convert.ToString(parameterValues(m_ParameterInfoItem.Position)), "") & vbCrLf)
        Next
        GetCurrentClassAndMethod = m_StringBuilder.ToString
        Exit Function


    End Function
#End Region


End Class
