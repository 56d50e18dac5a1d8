' Bundles an exception with reflection details about the method where it was caught, and turns
' them into one readable report. The public constructor captures the assembly, method, exception
' and optional message, and works out the calling method from the current stack. It then builds
' FullMessage once from all of them, so later changes made through the property setters do not
' show up in FullMessage. Inheriting EventArgs lets an instance be passed as event data.
Imports System.Reflection.MethodBase
Imports System.Reflection

Public Class MyOwnErrorHandler
    Inherits EventArgs

    Private _DeclaringTypeFullName As String
    Private _FullMessage As String = ""
    Private _OriginalException As Exception
    Private _CurrentMethod As System.Reflection.MethodBase
    Private _Assembly As System.Reflection.Assembly
    Private _Parameters As System.Reflection.ParameterInfo()
    Private _CallingMethodName As String
    Private _Message As String

    ''' <summary>
    ''' Returns the full name of the method's declaring type, not the name of the method itself.
    ''' </summary>
    Public ReadOnly Property FullMethodName() As String
        Get
            Return _DeclaringTypeFullName
        End Get
    End Property
    Public Property OriginalException() As Exception
        Get
            Return _OriginalException
        End Get
        Set(ByVal value As Exception)
            _OriginalException = value
        End Set
    End Property
    Public Property CurrentMethod() As MethodBase
        Get
            Return _CurrentMethod
        End Get
        Set(ByVal value As MethodBase)
            _CurrentMethod = value
        End Set
    End Property
    Public Property Assembly() As System.Reflection.Assembly
        Get
            Return _Assembly
        End Get
        Set(ByVal value As System.Reflection.Assembly)
            _Assembly = value
        End Set
    End Property
    Public Property Parameters() As System.Reflection.ParameterInfo()
        Get
            Return _Parameters
        End Get
        Set(ByVal value As System.Reflection.ParameterInfo())
            _Parameters = value
        End Set
    End Property
    Public Property CallingMethodName() As String
        Get
            Return _CallingMethodName
        End Get
        Set(ByVal value As String)
            _CallingMethodName = value
        End Set
    End Property
    Public Property Message() As String
        Get
            Return _Message
        End Get
        Set(ByVal value As String)
            _Message = value
        End Set
    End Property
    Public ReadOnly Property FullMessage() As String
        Get
            Return _FullMessage
        End Get
    End Property

    ''' <summary>
    ''' Private, so every instance has to go through the full constructor.
    ''' </summary>
    Private Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' asm, m and m.DeclaringType must be non-null, since they are dereferenced before any check;
    ''' orgex may be Nothing, and an empty sMsg leaves out the Message line.
    ''' </summary>
    Public Sub New(ByRef asm As Assembly, ByRef m As MethodBase, ByRef orgex As Exception, Optional ByVal sMsg As String = "")
        MyBase.New()

        _DeclaringTypeFullName = m.DeclaringType.FullName
        _OriginalException = orgex
        _CurrentMethod = m
        _Assembly = asm
        _Parameters = CurrentMethod.GetParameters()
        _CallingMethodName = GetPreviousMethodName(m)
        _Message = sMsg

        _FullMessage = "Assembly: " & _Assembly.FullName & vbCrLf
        _FullMessage &= "Method: " & _CurrentMethod.Name & " (" & _DeclaringTypeFullName & ")" & vbCrLf
        _FullMessage &= "Caller: " & _CallingMethodName & vbCrLf
        If _Message <> "" Then
            _FullMessage &= "Message: " & _Message & vbCrLf
        End If

        If Not orgex Is Nothing Then
            _FullMessage &= Line() & "Exception" & vbCrLf & Line()
            _FullMessage &= "Exception Type: " & orgex.GetType().ToString() & vbCrLf
            _FullMessage &= "HResult: " & orgex.HResult.ToString() & ", Source: " & orgex.Source & vbCrLf
            _FullMessage &= "Message: " & orgex.Message & vbCrLf & "Stacktrace: " & orgex.StackTrace & vbCrLf
            ' Each nested inner exception gets its own dashed section, outermost first, until
            ' InnerException is Nothing.
            Dim inner As Exception = orgex.InnerException
            While Not inner Is Nothing
                _FullMessage &= Line() & "Inner Exception" & vbCrLf & Line()
                _FullMessage &= "Type: " & inner.GetType().ToString() & vbCrLf
                _FullMessage &= "HResult: " & inner.HResult.ToString() & ", Source: " & inner.Source & vbCrLf
                _FullMessage &= "Message: " & inner.Message & vbCrLf & "Stacktrace: " & inner.StackTrace & vbCrLf
                inner = inner.InnerException
            End While
        End If

        ' Lists each parameter's name, type and attributes but no argument values, since
        ' ParameterInfo carries none.
        If _Parameters.Length > 0 Then
            _FullMessage &= Line() & "Parameters" & vbCrLf & Line()
            For i As Integer = 0 To _Parameters.Length - 1
                Dim p As ParameterInfo = _Parameters(i)
                _FullMessage &= "Name: " & p.Name & ", Type: " & p.ParameterType.ToString() & vbCrLf
                Dim attributes As ParameterAttributes = p.Attributes()
                _FullMessage &= "Attributes: " & attributes.ToString() & vbCrLf
            Next
        End If

        Try
            ' Reflects the public fields of the MethodBase object's runtime type, not those of the
            ' class that failed. Any failure, such as a field whose value is Nothing, appends a
            ' note after the Fields header that was already written.
            Dim fieldInfo As FieldInfo() = _CurrentMethod.GetType().GetFields()
            _FullMessage &= Line() & "Fields" & vbCrLf & Line()
            For Each f As FieldInfo In fieldInfo
                Dim name As String
                Dim value As Object
                Dim type As Type
                name = f.Name
                value = f.GetValue(_CurrentMethod)
                type = f.FieldType
                _FullMessage &= "Name: " & name & ", Type: " & type.ToString() & ", Value: " & value.ToString() & vbCrLf
            Next

        Catch ex As Exception
            _FullMessage &= "Unable to build Field List" & vbCrLf
        End Try

    End Sub
    ''' <summary>
    ''' Separator line: 79 dashes by default, followed by a line break.
    ''' </summary>
    Private Function Line(Optional ByVal length As Integer = 79) As String
        Return Space(length).Replace(" ", "-") & vbCrLf
    End Function

    Public Function GetResourcesManifest() As String()
        Return _Assembly.GetManifestResourceNames()
    End Function

    ''' <summary>
    ''' Walks the current stack from the innermost frame outward to the frame running currentMethod,
    ''' and returns the next outer frame's type and method name. Called from the constructor, this
    ''' gives the caller of m only when m is still executing on the stack. Otherwise the result is
    ''' empty, as it is on any exception.
    ''' </summary>
    Public Function GetPreviousMethodName(ByVal currentMethod As System.Reflection.MethodBase) As String
        Dim result As String = String.Empty
        Try
            Dim st As New System.Diagnostics.StackTrace(True)
            For fn As Integer = 0 To st.FrameCount - 1
                Dim sf As System.Diagnostics.StackFrame = st.GetFrame(fn)
                Dim MB As System.Reflection.MethodBase = sf.GetMethod()

                If MB Is currentMethod Then
                    If fn + 1 > st.FrameCount Then
                        Exit For
                    Else
                        Dim sfPrev As System.Diagnostics.StackFrame = st.GetFrame(fn + 1)
                        Dim MBPrev As System.Reflection.MethodBase = sfPrev.GetMethod()
                        result = MBPrev.ReflectedType.Name & "." & MBPrev.Name
                        Exit For
                    End If
                End If
            Next

        Catch ex As Exception
            Return String.Empty
        End Try

        Return result
    End Function

End Class
