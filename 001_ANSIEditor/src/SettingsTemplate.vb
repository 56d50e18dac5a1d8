' Persists the public read/write properties of an instance to string values under the current
' user's registry hive, using reflection, and reads them back. The constructor fixes the key path
' from the assembly title plus SubTitle. Save and Load walk the same property list with the same
' type branches and value names, so anything Save writes, Load reads back. Each value passes
' through SaveVariousSet or ReadVariousSet, which open or create the key through GetRegistryKey.
' Failures in those helpers go to the shared exception handler with a caller description from
' GetCurrentClassAndMethod.
Imports System.Reflection
Imports Microsoft.Win32

Public Class SettingsTemplate

    ''' <summary>
    ''' Property names that Save and Load skip because they form the registry path rather than being
    ''' stored under it.
    ''' </summary>
    Dim m_Ignore As New List(Of String)
    Dim _Title As String = ""
    Public ReadOnly Property Title() As String
        Get
            Return _Title
        End Get
    End Property
    Public Property SubTitle() As String = "Various"

    Public Sub New()
        Dim assembly As Assembly = Assembly.GetExecutingAssembly()
        ' Takes the first AssemblyTitleAttribute of the assembly holding this code; indexing (0)
        ' throws if that attribute is absent.
        Dim at As AssemblyTitleAttribute = CType(assembly.GetCustomAttributes(GetType(AssemblyTitleAttribute), False)(0), AssemblyTitleAttribute)
        _Title = at.Title.ToString

        m_Ignore.Add("SubTitle")
        m_Ignore.Add("Title")
        _SubTitle = "Various"
    End Sub

    ''' <summary>
    ''' Case-sensitive exact match against the ignore list.
    ''' </summary>
    Public Function isExcluded(ByVal sName As String) As Boolean
        For Each sItem As String In m_Ignore
            If sItem.Equals(sName) Then
                Return True
            End If
        Next
        Return False
    End Function

    Public Function isEnum(ByVal t As Type) As Boolean
        Dim bRet As Boolean = False

        Try
            ' GetUnderlyingType throws ArgumentException for a type that is not an enum, so the
            ' Catch is the normal path to False.
            Dim tEnum As Type = [Enum].GetUnderlyingType(t)

            ' Is the type given an Enumerated type ?
            If Not tEnum Is Nothing Then
                bRet = True
            Else
                bRet = False
            End If

        Catch ex As Exception
            bRet = False
        End Try

        Return bRet
    End Function

    Public Sub Save()
        Dim o As Object = Nothing
        Dim t As Type = Type.GetType(Me.GetType.FullName)
        Dim m As PropertyInfo = Nothing
        Dim bRet As Boolean = False


        For Each m In Me.GetType().GetProperties()
            bRet = True
            ' Title has no setter, so it fails the CanWrite test as well as being on the ignore
            ' list; SubTitle is left out only by the ignore list.
            If m.CanRead And m.CanWrite And (Not isExcluded(m.Name)) Then
                o = m.GetValue(Me, Nothing)
                If m.PropertyType Is GetType(String()) Then
                    ' A string array is stored as a count plus one value per item, e.g. {"a","b"}
                    ' becomes Name_NUM="2", Name_0="a", Name_1="b".
                    Dim iItems As Integer = CType(o, String()).Length
                    SaveVariousSet(m.Name & "_NUM", iItems.ToString)
                    For iItemIdx As Integer = 0 To iItems - 1
                        SaveVariousSet(m.Name & "_" & iItemIdx.ToString, CType(o, String())(iItemIdx))
                    Next
                ElseIf m.PropertyType Is GetType(String) Then
                    SaveVariousSet(m.Name, o.ToString)
                ElseIf m.PropertyType Is GetType(Boolean) Then
                    SaveVariousSet(m.Name, Bin.BinFunctions.ConvertBooleanToInteger(CBool(o)))
                ElseIf (m.PropertyType Is GetType(Integer)) Or _
                       (m.PropertyType Is GetType(Byte)) Or (m.PropertyType Is GetType(Long)) Then
                    SaveVariousSet(m.Name, o.ToString)
                ElseIf (m.PropertyType Is GetType(Double)) Or _
                       (m.PropertyType Is GetType(Single)) Or (m.PropertyType Is GetType(Decimal)) Then
                    SaveVariousSet(m.Name, o.ToString)
                ElseIf isEnum(m.PropertyType) Then
                    ' Enums are stored as their integer value, not their name.
                    SaveVariousSet(m.Name, CType(o, Integer).ToString)
                Else
                    bRet = False
                End If
            Else
                bRet = False
            End If
        Next
    End Sub

    Public Sub Load()
        Dim o As Object = Nothing
        Dim oSetValue As Object = Nothing
        Dim p As PropertyInfo = Nothing
        Dim t As Type = Type.GetType(Me.GetType.FullName)
        Dim m As PropertyInfo = Nothing
        Dim bRet As Boolean = False

        For Each m In Me.GetType().GetProperties()
            bRet = True
            If m.CanRead And m.CanWrite And (Not isExcluded(m.Name)) Then
                ' The current value serves as the default for each read, so a setting never saved
                ' keeps the value the instance already had.
                o = m.GetValue(Me, Nothing)
                p = Me.GetType().GetProperty(m.Name)

                If m.PropertyType Is GetType(String()) Then
                    ' A missing count falls back to the current array length. A stored count of 0
                    ' gives New String(-1), which is an empty array.
                    Dim iItems As Integer = CInt(ReadVariousSet(m.Name & "_NUM", CType(o, String()).Length.ToString))
                    Dim sValue() As String = New String(iItems - 1) {}
                    For iItemIdx As Integer = 0 To iItems - 1
                        ' Items beyond the current array's length default to "". For example, a
                        ' current {"x"} with a stored count of 3 gives defaults "x", "", "".
                        If iItemIdx < CType(o, String()).Length Then
                            sValue(iItemIdx) = CStr(ReadVariousSet(m.Name & "_" & iItemIdx.ToString, CType(o, String())(iItemIdx).ToString))
                        Else
                            sValue(iItemIdx) = CStr(ReadVariousSet(m.Name & "_" & iItemIdx.ToString, ""))
                        End If
                    Next
                    oSetValue = sValue
                    p.SetValue(Me, oSetValue, Nothing)
                ElseIf m.PropertyType Is GetType(String) Then
                    oSetValue = ReadVariousSet(m.Name, o.ToString)
                    p.SetValue(Me, CStr(oSetValue), Nothing)
                ElseIf m.PropertyType Is GetType(Boolean) Then
                    oSetValue = ReadVariousSet(m.Name, Bin.BinFunctions.ConvertBooleanToInteger(CBool(o)))
                    p.SetValue(Me, Bin.BinFunctions.ConvertIntegerToBoolean(CInt(oSetValue)), Nothing)
                ElseIf (m.PropertyType Is GetType(Integer)) Or _
                       (m.PropertyType Is GetType(Byte)) Or (m.PropertyType Is GetType(Long)) Then
                    oSetValue = ReadVariousSet(m.Name, o.ToString)
                    If m.PropertyType Is GetType(Byte) Then
                        p.SetValue(Me, CByte(oSetValue), Nothing)
                    ElseIf m.PropertyType Is GetType(Integer) Then
                        p.SetValue(Me, CInt(oSetValue), Nothing)
                    Else
                        p.SetValue(Me, CLng(oSetValue), Nothing)
                    End If
                ElseIf (m.PropertyType Is GetType(Double)) Or _
                       (m.PropertyType Is GetType(Single)) Or (m.PropertyType Is GetType(Decimal)) Then
                    oSetValue = ReadVariousSet(m.Name, o.ToString)
                    If m.PropertyType Is GetType(Double) Then
                        p.SetValue(Me, CDbl(oSetValue), Nothing)
                    ElseIf m.PropertyType Is GetType(Single) Then
                        p.SetValue(Me, CSng(oSetValue), Nothing)
                    ElseIf m.PropertyType Is GetType(Decimal) Then
                        p.SetValue(Me, CDec(oSetValue), Nothing)
                    End If
                ElseIf isEnum(m.PropertyType) Then
                    oSetValue = ReadVariousSet(m.Name, o)
                    p.SetValue(Me, CInt(oSetValue), Nothing)
                Else
                    bRet = False
                End If
            Else
                bRet = False
            End If
        Next

    End Sub

    Public Function GetRegistryKey(ByVal sKey As String) As RegistryKey
        ' Splits on the same separator that the callers use to build the path, so each prefix can
        ' be opened or created in turn.
        Dim sSplit() As String = Split(sKey, "\\")
        Dim sSubSplit() As String
        ' Opens with write access because the callers may set or delete values.
        Dim oKey As RegistryKey = Registry.CurrentUser.OpenSubKey(sKey, True)
        If oKey Is Nothing Then
            ' Builds the prefixes 1, 2, … n segments long and creates each one that does not open,
            ' closing every handle as it goes.
            For i As Integer = 0 To sSplit.Length - 1
                ReDim sSubSplit(i)
                Array.ConstrainedCopy(sSplit, 0, sSubSplit, 0, sSubSplit.Length)
                sKey = Join(sSubSplit, "\\")
                oKey = Registry.CurrentUser.OpenSubKey(sKey, True)
                If oKey Is Nothing Then
                    oKey = Registry.CurrentUser.CreateSubKey(sKey)
                    If Not oKey Is Nothing Then oKey.Close()
                Else
                    oKey.Close()
                End If
            Next
            ' After the loop, sKey holds the full joined path again, so this reopens the deepest
            ' key with write access.
            oKey = Registry.CurrentUser.OpenSubKey(sKey, True)
        End If
        Return oKey
    End Function

    Public Sub SaveVariousSet(ByVal n As String, ByVal v As Object)
        Try
            ' SubTitle is part of the path, so changing it before Save or Load moves every setting
            ' to a different subkey.
            Dim sKey As String = "Software\\SampleVendor.example\\" & _Title & "\\" & _SubTitle
            Dim rdKey As RegistryKey = GetRegistryKey(sKey)
            If Not rdKey Is Nothing Then
                Try
                    ' Every value, whatever the property type, is written as a string.
                    rdKey.SetValue(n, CStr(v))
                Finally
                    ' Finally closes the key even when SetValue throws; the outer Catch then
                    ' reports the error.
                    rdKey.Close()
                End Try
            End If
        Catch cEx As Exception
            GlobalSupport.GlobalSupport_General.HandleException(GetCurrentClassAndMethod(cEx.InnerException, Me, System.Reflection.MethodBase.GetCurrentMethod.GetParameters) & _
                                                                ",  Method " & (New StackFrame(0)).GetMethod().Name & " , Stack: " & System.Reflection.MethodBase.GetCurrentMethod().Name, cEx, "")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the stored string, or def converted by CStr when the value or key is absent. Because
    ''' GetRegistryKey creates missing keys, a read can create the key path.
    ''' </summary>
    Public Function ReadVariousSet(ByVal n As String, ByVal def As Object) As Object
        Try
            Dim sRetValue As String = CStr(def)
            Dim sKey As String = "Software\\SampleVendor.example\\" & _Title & "\\" & _SubTitle
            Dim rdKey As RegistryKey = GetRegistryKey(sKey)
            If Not rdKey Is Nothing Then
                sRetValue = CStr(rdKey.GetValue(n, CStr(def)))
                rdKey.Close()
            End If
            Return sRetValue
        Catch cEx As Exception
            GlobalSupport.GlobalSupport_General.HandleException(GetCurrentClassAndMethod(cEx.InnerException, Me, System.Reflection.MethodBase.GetCurrentMethod.GetParameters) & _
                                                                ",  Method " & (New StackFrame(0)).GetMethod().Name & " , Stack: " & System.Reflection.MethodBase.GetCurrentMethod().Name, cEx, "")
            ' On an exception, def is returned as passed, without the CStr conversion.
            Return def
        End Try
    End Function

    Public Sub DeleteVariousSet(ByVal n As String)
        Try

            Dim sKey As String = "Software\\SampleVendor.example\\" & _Title & "\\" & _SubTitle
            ' Unlike the save and read helpers, this only opens the key, so a missing key is a
            ' silent no-op.
            Dim rdKey As RegistryKey = Registry.CurrentUser.OpenSubKey(sKey, True)
            If Not rdKey Is Nothing Then
                ' DeleteValue throws if the named value does not exist; that exception reaches the
                ' handler below.
                rdKey.DeleteValue(n)
                rdKey.Close()
            End If
        Catch cEx As Exception
            GlobalSupport.GlobalSupport_General.HandleException(GetCurrentClassAndMethod(cEx.InnerException, Me, System.Reflection.MethodBase.GetCurrentMethod.GetParameters) & _
                                                                ",  Method " & (New StackFrame(0)).GetMethod().Name & " , Stack: " & System.Reflection.MethodBase.GetCurrentMethod().Name, cEx, "")
        End Try
    End Sub

    Public Function GetCurrentClassAndMethod(ByVal innerException As Exception, ByRef oOrgClass As Object, ByVal ParamArray parameterValues As Object()) As String
        If parameterValues Is Nothing Then
            parameterValues = New Object() {}
        End If

        Dim sMethod As String = ""
        Dim sClass As String = ""
        Dim sAttributes As String = ""
        Dim oTrace As StackFrame
        Dim oMethod As MethodBase
        Dim oParameters() As ParameterInfo
        Dim oParameter As ParameterInfo

        ' Frame 1 is the caller of this function, so when SaveVariousSet, ReadVariousSet or
        ' DeleteVariousSet calls it, the text names that method.
        oTrace = New StackFrame(1)
        oMethod = oTrace.GetMethod
        oParameters = oMethod.GetParameters
        Dim sbMsg As New System.Text.StringBuilder

        sClass = oMethod.DeclaringType.Name
        sMethod = oMethod.Name
        sAttributes = oMethod.Attributes.ToString

        sbMsg.Append("Class: " & sClass & ", Method: " & sMethod & " (Attributes: " & sAttributes & ")" & vbNewLine & _
                     "Parameters: " & vbNewLine)
        If oParameters.Length > 0 Or parameterValues.Length > 0 Then

            For Each oParameter In oParameters
                ' Each entry lists the parameter's declared name and type. The text labelled Value
                ' is its ParameterAttributes, not the argument passed at run time.
                sbMsg.Append("Name: " & oParameter.Name & ", Type: " & oParameter.ParameterType.ToString() & ", Value: " & oParameter.Attributes.ToString & _
                             vbNewLine)
            Next
        End If
        Return sbMsg.ToString
    End Function

End Class
