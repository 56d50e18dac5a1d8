' Stores the public read/write properties of this object, including any declared by a derived
' type, as string values in the current user's registry and reads them back. Save and Load walk
' the properties by reflection and branch on each property's type. Both go through SaveVariousSet
' and ReadVariousSet, which build the key path from Title and SubTitle and open it through
' GetRegistryKey, creating any missing levels. Title and SubTitle pick the key, so they are
' excluded from storage and must hold their final values before Save or Load runs. A stack-based
' helper formats the calling method's name and parameters as text.
Imports System.Reflection

Imports ANSI_Viewer.Bin.BinFunctions


Public Class SettingsTemplate

    ''' <summary>
    ''' Names of properties that Save and Load skip; isExcluded compares them case-sensitively.
    ''' </summary>
    Private m_Ignore As New List(Of String)
    Public ReadOnly Property Title() As String = ""

    Public Property SubTitle() As String = "Various"



    Public Sub New()
        Dim AssemblyInfo As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim myTI As System.Reflection.AssemblyTitleAttribute = AssemblyInfo.GetCustomAttributes(GetType(System.Reflection.AssemblyTitleAttribute), False)(0)


        Title = myTI.Title.ToString
        ' The constant assigned last replaces the assembly title read above, so the registry path
        ' uses this name.
        Title = "ANSI-Editor"

        'Needed due to inherit from Default Browser Options
        m_Ignore.Add("SubTitle")
        m_Ignore.Add("Title")
        SubTitle = "Various"

    End Sub


    ''' <summary>
    ''' A linear, case-sensitive scan; a name not in the list, including Nothing, gives False.
    ''' </summary>
    Public Function isExcluded(ByVal sName As String) As Boolean
        For Each s As String In m_Ignore
            If s.Equals(sName) Then Return True
        Next
        Return False
    End Function

    Public Function isEnum(ByVal t As Type) As Boolean
        'Checking the type of a value
        'Primitive -  Primitive Types are numbers, characters and Boolean values
        'IsPrimitive
        'Enum - Enumeration Types are values of a given set
        'GetUnderlyingType
        'Array - Array Types are reference types composed of a multi-dimensional 
        'structure of other types IsArray
        'Class - Class Types are reference types that may contain other types and define methods
        'IsClass
        'Structure - Structure Types are value types that may contain other types, 
        'fields, and methods, but not inheritance
        'IsValueType and Not IsEnum
        Dim val As Boolean = False
        Try
            ' GetUnderlyingType throws for a type that is not an enum, and for Nothing; the Catch
            ' below turns that into False.
            Dim underType As Type = System.Enum.GetUnderlyingType(t)
            If underType IsNot Nothing Then
                val = True
            Else
                val = False
            End If
        Catch ex As Exception
            val = False
        End Try
        Return val
    End Function

    Public Sub Save()
        Dim SaveOjb As Object = Nothing
        Dim isHandled As Boolean
        Dim OrgonalType As Type = Type.GetType((Me.GetType.FullName))
        Dim prep As PropertyInfo = Nothing
        Dim number As Integer
        Dim k As Integer
        isHandled = False
        ' Me.GetType is the runtime type, so public properties declared by a derived settings
        ' class are included along with SubTitle and Title.
        For Each prop As PropertyInfo In Me.GetType.GetProperties
            prep = prop
            isHandled = True
            ' Title has no setter, so CanWrite is False for it; writable properties named in the
            ' ignore list are skipped as well.
            If prop.CanRead And prop.CanWrite And Not isExcluded(prop.Name) Then
                SaveOjb = prop.GetValue(Me, Nothing)
                If prop.PropertyType Is GetType(String()) Then
                    ' An array is stored as a count under Name_NUM plus one value per element. A
                    ' property Files holding two items writes Files_NUM=2, Files_0 and Files_1. A
                    ' Files_2 left by an earlier, longer save stays in the registry, but Load
                    ' never reads it because it reads only NUM entries.
                    number = CType(SaveOjb, String()).Length
                    SaveVariousSet(prop.Name & "_NUM", number.ToString)
                    For k = 0 To number - 1
                        SaveVariousSet(prop.Name & "_" & k.ToString, CType(SaveOjb, String())(k))
                    Next
                ElseIf prop.PropertyType Is GetType(String) Then
                    SaveVariousSet(prop.Name, SaveOjb.ToString)

                ElseIf prop.PropertyType Is GetType(Boolean) Then
                    ' Booleans go through the BinFunctions converter, and Load reverses it with
                    ' ConvertIntegerToBoolean.
                    SaveVariousSet(prop.Name, ConvertBooleanToInteger(SaveOjb))

                ElseIf prop.PropertyType Is GetType(Integer) Or prop.PropertyType Is GetType(Byte) Or prop.PropertyType Is GetType(Long) Then
                    SaveVariousSet(prop.Name, SaveOjb.ToString)

                ElseIf prop.PropertyType Is GetType(Double) Or prop.PropertyType Is GetType(Single) Or prop.PropertyType Is GetType(Decimal) Then
                    SaveVariousSet(prop.Name, SaveOjb.ToString)

                ElseIf isEnum(prop.PropertyType) Then
                    ' Enums are stored as their integer value, not as their name.
                    SaveVariousSet(prop.Name, CInt(SaveOjb).ToString)

                Else
                    isHandled = False
                End If
            Else
                isHandled = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirrors Save. Each property's current value is passed as the default, so a value missing
    ''' from the registry leaves the property as it was.
    ''' </summary>
    Public Sub Load()
        Dim nPar As Object = Nothing
        Dim newProperty As PropertyInfo
        Dim value As Object = Nothing
        Dim prop As PropertyInfo
        Dim OrgonalType As Type = Type.GetType((Me.GetType.FullName))
        Dim OldPropertyInfo As PropertyInfo = Nothing
        Dim isHandled As Boolean
        Dim NumEntrys As Integer
        Dim myStringArray As String()
        Dim i As Integer
        For Each prop In Me.GetType.GetProperties
            OldPropertyInfo = prop
            isHandled = True
            If prop.CanRead And prop.CanWrite And Not isExcluded(prop.Name) Then

                nPar = prop.GetValue(Me, Nothing)
                newProperty = Me.GetType.GetProperty(prop.Name)

                If prop.PropertyType Is GetType(String()) Then
                    ' The stored count sets the new length and falls back to the current length. A
                    ' count of 0 gives ReDim (-1), which is an empty array.
                    NumEntrys = CInt(ReadVariousSet(prop.Name & "_NUM", CType(nPar, String()).Length.ToString))
                    ReDim myStringArray(NumEntrys - 1)
                    For i = 0 To NumEntrys - 1

                        ' Elements within the old length default to the existing string, and those
                        ' beyond it default to an empty string. With current {"a","b"} and a
                        ' stored count of 3, Name_0 and Name_1 default to "a" and "b", and Name_2
                        ' defaults to "".
                        If i < CType(nPar, String()).Length Then
                            myStringArray(i) = ReadVariousSet(prop.Name & "_" & i.ToString, CType(nPar, String())(i).ToString)
                        Else
                            myStringArray(i) = ReadVariousSet(prop.Name & "_" & i.ToString, "")
                        End If
                    Next
                    value = myStringArray
                    newProperty.SetValue(Me, value, Nothing)

                ElseIf prop.PropertyType Is GetType(String) Then

                    value = ReadVariousSet(prop.Name, nPar.ToString)
                    newProperty.SetValue(Me, CType(value, String), Nothing)

                ElseIf prop.PropertyType Is GetType(Boolean) Then
                    value = ReadVariousSet(prop.Name, ConvertBooleanToInteger(nPar))
                    newProperty.SetValue(Me, ConvertIntegerToBoolean(value), Nothing)

                ElseIf prop.PropertyType Is GetType(Integer) Or prop.PropertyType Is GetType(Byte) Or prop.PropertyType Is GetType(Long) Then
                    value = ReadVariousSet(prop.Name, nPar.ToString)
                    ' The registry text is converted to the property's exact numeric type before
                    ' SetValue, because every value was stored as a string.
                    If prop.PropertyType Is GetType(Byte) Then
                        newProperty.SetValue(Me, CByte(value), Nothing)
                    ElseIf prop.PropertyType Is GetType(Integer) Then
                        newProperty.SetValue(Me, CInt(value), Nothing)
                    Else
                        newProperty.SetValue(Me, CLng(value), Nothing)
                    End If


                ElseIf prop.PropertyType Is GetType(Double) Or prop.PropertyType Is GetType(Single) Or prop.PropertyType Is GetType(Decimal) Then
                    ' Save wrote these with ToString and they are parsed back with CDbl, CSng or
                    ' CDec; both directions use the current culture's number format.
                    value = ReadVariousSet(prop.Name, nPar.ToString)
                    If prop.PropertyType Is GetType(Double) Then
                        newProperty.SetValue(Me, CDbl(value), Nothing)
                    ElseIf prop.PropertyType Is GetType(Single) Then
                        newProperty.SetValue(Me, CSng(value), Nothing)
                    ElseIf prop.PropertyType Is GetType(Decimal) Then
                        newProperty.SetValue(Me, CDec(value), Nothing)
                    End If

                ElseIf isEnum(prop.PropertyType) Then
                    value = ReadVariousSet(prop.Name, nPar)
                    newProperty.SetValue(Me, CInt(value), Nothing)

                Else
                    isHandled = False
                End If

            Else
                isHandled = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns HKCU\sKey opened for writing, or Nothing if it still cannot be opened. The caller
    ''' owns the returned key and must close it.
    ''' </summary>
    Public Function GetRegistryKey(ByVal sKey As String) As Microsoft.Win32.RegistryKey
        Dim sArr() As String = Split(sKey, "\\")
        Dim sSplit() As String
        Dim rk As Microsoft.Win32.RegistryKey = Nothing
        rk = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(sKey, True)
        If rk Is Nothing Then
            ' When the key is missing, each prefix is opened or created in turn and then closed.
            ' "A\\B\\C" handles "A", then "A\\B", then "A\\B\\C", joined with the same
            ' two-character separator that Split broke on.
            For i As Integer = 0 To sArr.Length - 1
                ReDim sSplit(0 To i)
                Array.ConstrainedCopy(sArr, 0, sSplit, 0, sSplit.Length)
                sKey = Join(sSplit, "\\")
                rk = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(sKey, True)
                If rk Is Nothing Then
                    rk = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(sKey)
                End If
                If rk IsNot Nothing Then
                    rk.Close()
                End If
            Next
            ' After the loop, sKey again holds the full joined path, which is now opened for
            ' writing.
            rk = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(sKey, True)
        End If
        Return rk
    End Function


    Public Sub SaveVariousSet(ByVal n As String, ByVal v As Object)
        Try
            ' Values live under a fixed vendor key followed by Title and SubTitle, so changing
            ' SubTitle moves the settings to a different key.
            Dim s As String = "Software\\QualaZa.com\\" & Title & "\\" & SubTitle
            Dim rk As Microsoft.Win32.RegistryKey = Nothing
            rk = GetRegistryKey(s)
            If rk IsNot Nothing Then
                ' Every value is written as a string. Any registry or conversion exception is
                ' swallowed, so a failed write goes unnoticed.
                rk.SetValue(n, CType(v, String))
                rk.Close()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Public Function ReadVariousSet(ByVal n As String, ByVal def As Object) As Object
        Dim s As String = ""
        Try
            s = CType(def, String)
            Dim sub1 As String = "Software\\QualaZa.com\\" & Title & "\\" & SubTitle
            Dim rk As Microsoft.Win32.RegistryKey = Nothing
            rk = GetRegistryKey(sub1)
            If rk IsNot Nothing Then
                ' When the name is missing, GetValue returns the string form of the default.
                s = CType(rk.GetValue(n, CType(def, String)), String)
                rk.Close()
            End If
            Return s
        Catch ex As Exception
            ' On any exception the default comes back unconverted, so the result may not be a
            ' String.
            Return def
        End Try
    End Function

    Public Sub DeleteVariousSet(ByVal n As String)
        Try
            Dim sub1 As String = "Software\\QualaZa.com\\" & Title & "\\" & SubTitle
            Dim rk As Microsoft.Win32.RegistryKey = Nothing
            ' Unlike saving, this only opens the key and never creates it. DeleteValue throws when
            ' the name is absent, and that exception is swallowed.
            rk = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(sub1, True)
            If rk IsNot Nothing Then
                rk.DeleteValue(n)
                rk.Close()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Describes whichever method called this one: its class, name, attributes and each declared
    ''' parameter, paired by position with the supplied values.
    ''' </summary>
    Public Function GetCurrentClassAndMethod(ByVal innerException As Exception, ByRef oOrgClass As Object, ByVal ParamArray parameterValues() As Object) As String
        If parameterValues Is Nothing Then
            ' A ParamArray passed explicitly as Nothing becomes an empty array, so the Length
            ' checks below still work.
            ReDim parameterValues(-1)
        End If

        Dim dn As Text.StringBuilder
        ' Frame 0 is this method, so frame 1 is its caller.
        Dim sf As StackFrame = New StackFrame(1)
        Dim currMethod As MethodBase = sf.GetMethod
        Dim methodParams As ParameterInfo() = currMethod.GetParameters
        Dim ccn As String = ""
        Dim cn As String = ""
        Dim attributes As String = ""

        dn = New Text.StringBuilder

        cn = currMethod.DeclaringType.Name
        ccn = currMethod.Name
        attributes = currMethod.Attributes.ToString()

        dn.Append("Class: " & cn & ", Method: " & ccn & " (Attributes: " & attributes & ")" & vbCrLf & "Parameters: " & vbCrLf)

        If methodParams.Length > 0 Or parameterValues.Length > 0 Then
        End If


        For Each p As ParameterInfo In methodParams
            ' A parameter without a matching supplied value gets an empty Value; a three-parameter
            ' caller passing two values shows nothing for the third.
            dn.Append("Name: " & p.Name & ", Type: " & p.ParameterType.ToString() & ", Value: " & If(p.Position < parameterValues.Length, Convert.ToString(parameterValues(p.Position)), "") & vbCrLf)
        Next
        Return dn.ToString
    End Function

End Class
