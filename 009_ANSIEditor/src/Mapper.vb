' Holds color-substitution data and its on-screen row, zips a folder through a zip library loaded
' at run time, and fills in a default key set. ColorMapping stores one fore- or background
' substitution from one palette index to another. ColMapItem shows that kind of mapping as one
' fixed-layout row panel; its Remove button reports the row's zero-based position through Tag.
' clsZipFolder finds the zip library, calls it through reflection and passes its progress events
' on as ZipEvent. DefaultKeysSet fills the inherited tooltip and character-set tables with ten
' sets of twelve byte codes under a fixed ID.
Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms
Imports ANSI_Editor.Fonts
Imports ANSI_Editor.GlobalSupport.GlobalSupport_General
Imports ANSI_Editor.GlobalSupport.GlobalSupport_Variables

''' <summary>
''' One color substitution: cells whose fore or back color (per ColorType) equals FromColor are
''' meant to take ToColor.
''' </summary>
Public Class ColorMapping
    Implements IColorMapping
    Private _ColorType As eColorType

    ''' <summary>
    ''' The enum is exposed as Integer for the interface; the setter casts back with CType, which
    ''' does not check that the number is a defined eColorType member.
    ''' </summary>
    Public Property ColorType As Integer Implements IColorMapping.ColorType
        Get
            Return CInt(_ColorType)
        End Get
        Set(value As Integer)
            If Not value.Equals(CInt(_ColorType)) Then _ColorType = CType(value, eColorType)
        End Set
    End Property
    Private _FromColor As Byte

    Public Property FromColor As Byte Implements IColorMapping.FromColor
        Get
            Return _FromColor
        End Get
        Set(value As Byte)
            _FromColor = value
        End Set
    End Property
    Private _ToColor As Byte

    Public Property ToColor As Byte Implements IColorMapping.ToColor
        Get
            Return _ToColor
        End Get
        Set(value As Byte)
            _ToColor = value
        End Set
    End Property

    Sub New()
        _ColorType = eColorType.ForeColor
        _ColorType = eColorType.ForeColor
        _FromColor = 0
        _ToColor = 0
    End Sub

    ''' <summary>
    ''' The first assignment is overwritten at once by t, so the result equals the three arguments.
    ''' </summary>
    Sub New(ByVal t As eColorType, ByVal fc As Byte, ByVal tc As Byte)
        _ColorType = eColorType.ForeColor
        _ColorType = t
        _FromColor = fc
        _ToColor = tc
    End Sub


    ''' <summary>
    ''' Both bytes index aColorNames, so FromColor and ToColor must lie within that array's bounds
    ''' or this throws; e.g. a mapping of 1 to 4 prints both numbers followed by their names.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return _ColorType.ToString() & ", From: " & _FromColor.ToString() & " (" & GlobalSupport.GlobalSupport_Variables.aColorNames(_FromColor) & "), to: " & _ToColor.ToString() & " (" & GlobalSupport.GlobalSupport_Variables.aColorNames(_ToColor) & ")"
    End Function
End Class

''' <summary>
''' One row of the mapping list: number, type, source swatch, arrow, target swatch and a Remove
''' button, laid out left to right with 2-pixel gaps inside a 500-by-25 panel.
''' </summary>
Public Class ColMapItem
    Inherits Panel
    Public numL As Label = Nothing, typL As Label = Nothing, fromL As Label = Nothing, arrowL As Label = Nothing, toL As Label = Nothing, rembtn As Button = Nothing

    Event RemoveClicked(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' One-based row number; its parity chooses the stripe color (even white, odd silver).
    ''' </summary>
    Private _IDx As Integer = 1

    ''' <summary>
    ''' Setting a new value refreshes the number label and the stripe color together, so a list can
    ''' renumber rows after a removal without rebuilding them.
    ''' </summary>
    Public Property Idx() As Integer
        Get
            Return _IDx
        End Get
        Set(ByVal value As Integer)
            If Not value.Equals(_IDx) Then
                _IDx = value

                If numL IsNot Nothing Then numL.Text = _IDx & "."

                If Idx Mod 2 = 0 Then
                    BackColor = Color.White
                Else
                    BackColor = Color.Silver
                End If

                Invalidate()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reapplies the stripe color on every resize so the row keeps the color that matches its
    ''' parity.
    ''' </summary>
    Private Sub me_Resize(ByVal Sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If Idx Mod 2 = 0 Then
            BackColor = Color.White
        Else
            BackColor = Color.Silver
        End If
    End Sub

    ''' <summary>
    ''' tt is optional; when it is Nothing the swatches and button simply get no tooltips.
    ''' </summary>
    Sub New(
        Optional ByVal idx2 As Integer = 1,
        Optional ByVal coltype As eColorType = eColorType.ForeColor,
        Optional ByVal fromc As Byte = 0,
        Optional ByVal toc As Byte = 0,
        Optional ByRef tt As ToolTip = Nothing)

        BorderStyle = BorderStyle.FixedSingle
        AutoScroll = False
        AutoSize = False
        Height = 25
        Width = 500
        Margin = New Padding(1)



        numL = New Label
        ' The backing field is set directly, not through Idx, because numL has no text yet and the
        ' setter would skip equal values anyway.
        _IDx = idx2
        If idx2 Mod 2 = 0 Then
            BackColor = Color.White
        Else
            BackColor = Color.Silver
        End If
        numL.Name = "numL"
        Controls.Add(numL)
        numL.AutoSize = False
        numL.TextAlign = ContentAlignment.MiddleCenter
        numL.Text = Idx.ToString() & "."
        numL.Font = New Font("Segui", 10, FontStyle.Bold)
        numL.Height = 25
        numL.Top = 0
        numL.Width = 30
        numL.Left = 1
        numL.BorderStyle = BorderStyle.None
        numL.Padding = New Padding(0)
        numL.Margin = numL.Padding
        numL.BackColor = Color.Transparent

        typL = New Label
        typL.Name = "typL"
        Controls.Add(typL)
        typL.AutoSize = False
        typL.TextAlign = ContentAlignment.MiddleCenter
        typL.Font = New Font("Segui", 8, FontStyle.Regular)
        ' Any value other than ForeColor shows as "Back".
        typL.Text = IIf(coltype = eColorType.ForeColor, "Fore", "Back")
        typL.Height = 25
        typL.Width = 50
        typL.Top = 0
        typL.BorderStyle = BorderStyle.None
        typL.Padding = New Padding(0)
        typL.Margin = typL.Padding
        ' Positions chain from the previous label: numL spans 1 to 31, so typL starts at 32; fromL
        ' then starts at 32+50+2 = 84, arrowL at 236, toL at 268 and the button at 420, ending at
        ' 495 inside the 500-wide panel.
        typL.Left = numL.Width + 2
        typL.BackColor = Color.Transparent

        fromL = New Label
        fromL.Name = "fromL"
        Controls.Add(fromL)
        fromL.AutoSize = False
        fromL.TextAlign = ContentAlignment.MiddleCenter
        ' The swatch shows the color from the FntMgr.aColors table, and Tag keeps the raw index so
        ' code can read the number back without decoding BackColor.
        fromL.BackColor = FntMgr.aColors(fromc)
        fromL.Tag = fromc
        fromL.Text = ""
        fromL.Height = 25
        fromL.Width = 150
        fromL.Top = 0
        fromL.BorderStyle = BorderStyle.None
        fromL.Padding = New Padding(0)
        fromL.Margin = fromL.Padding
        fromL.Left = typL.Left + typL.Width + 2

        If tt IsNot Nothing Then tt.SetToolTip(fromL, "Color: " & aColorNames(fromc))

        arrowL = New Label
        arrowL.Name = "arrowL"
        Controls.Add(arrowL)
        arrowL.AutoSize = False
        arrowL.TextAlign = ContentAlignment.MiddleCenter
        arrowL.Text = ">"
        arrowL.Font = New Font("Segui", 12, FontStyle.Bold)
        arrowL.Height = 25
        arrowL.Width = 30
        arrowL.Top = 0
        arrowL.BorderStyle = BorderStyle.None
        arrowL.Padding = New Padding(0)
        arrowL.Margin = arrowL.Padding
        arrowL.Left = fromL.Left + fromL.Width + 2
        arrowL.BackColor = Color.Transparent

        toL = New Label
        toL.Name = "toL"
        Controls.Add(toL)
        toL.AutoSize = False
        toL.TextAlign = ContentAlignment.MiddleCenter
        ' Same pattern as fromL: toc picks the swatch color and is kept in Tag.
        toL.BackColor = FntMgr.aColors(toc)
        toL.Tag = toc
        toL.Text = ""
        toL.Height = 25
        toL.Width = 150
        toL.Top = 0
        toL.BorderStyle = BorderStyle.None
        toL.Padding = New Padding(0)
        toL.Margin = toL.Padding
        toL.Left = arrowL.Left + arrowL.Width + 2
        If tt IsNot Nothing Then tt.SetToolTip(toL, "Color: " & aColorNames(toc))

        rembtn = New Button
        rembtn.Name = "rembtn"
        rembtn.AutoSize = False
        Controls.Add(rembtn)
        rembtn.TextAlign = ContentAlignment.MiddleCenter
        rembtn.Text = "&Remove"
        rembtn.BackColor = Color.FromArgb(96, 0, 0)
        rembtn.ForeColor = Color.White
        rembtn.Font = New Font("Arial Narrow", 9, FontStyle.Regular)
        rembtn.Width = 75
        rembtn.Height = 20
        rembtn.Top = 1
        rembtn.Padding = New Padding(0)
        rembtn.Margin = rembtn.Padding
        rembtn.Left = toL.Left + toL.Width + 2
        rembtn.Cursor = Cursors.Hand
        If tt IsNot Nothing Then tt.SetToolTip(rembtn, "Remove this Mapping" & vbCrLf & "from the list")
        ' These handlers are attached by hand because the button is built in code, not declared
        ' WithEvents.
        AddHandler rembtn.Click, AddressOf rem_Clicked
        AddHandler rembtn.MouseHover, AddressOf btn_Mouseover
        AddHandler rembtn.MouseLeave, AddressOf btn_Mouseleave

    End Sub

    ''' <summary>
    ''' Lightens the dark red from 96 to 136 while hovered; btn_Mouseleave restores 96 so the two
    ''' stay paired.
    ''' </summary>
    Private Sub btn_Mouseover(sender As Object, e As EventArgs)
        CType(sender, Button).BackColor = Color.FromArgb(136, 0, 0)
    End Sub

    Private Sub btn_Mouseleave(sender As Object, e As EventArgs)
        CType(sender, Button).BackColor = Color.FromArgb(96, 0, 0)
    End Sub

    ''' <summary>
    ''' Tag receives the zero-based position (row 3 gives 2) before the event fires, so a listener
    ''' can read sender.Tag to find which list entry to remove.
    ''' </summary>
    Private Sub rem_Clicked(ByVal Sender As Object, ByVal e As System.EventArgs)
        Tag = Idx - 1
        RaiseEvent RemoveClicked(Me, EventArgs.Empty)
    End Sub
End Class

''' <summary>
''' Builds a zip archive from a folder without a compile-time reference to the zip library; every
''' library member is found by name through reflection.
''' </summary>
Public Class clsZipFolder

    Event ZipEvent(Sender As Object, e As EventArgs)

    Sub New()
    End Sub
    ''' <summary>
    ''' Shortcut that zips with a fresh instance, so no ZipEvent handler can be attached this way.
    ''' </summary>
    Public Shared Sub Main(ByVal sZipFile As String, ByVal sDirPath As String)

        Dim zipper As New clsZipFolder
        zipper.ZIPFolder(sZipFile, sDirPath)

    End Sub

    ''' <summary>
    ''' Zips every file under sDirPath into sZipFile, preferring a DotNetZip.dll next to the
    ''' application and otherwise writing the embedded library to a temporary file.
    ''' </summary>
    Public Sub ZIPFolder(ByVal sZipFile As String, ByVal sDirPath As String)
        Dim zipControlAssemblyDLL As String

        Dim blnUseRoy As Boolean = False


        Dim zip As Reflection.Assembly = Nothing

        Dim blnUseFile As Boolean = False
        ' GetTempFileName creates an empty file; it is deleted and only its name plus ".dll" is
        ' kept, so that path does not exist yet unless an external DLL replaces it below.
        Dim sTempBase As String = IO.Path.GetTempFileName()
        zipControlAssemblyDLL = sTempBase & ".dll"
        File.Delete(sTempBase)


        If File.Exists(IO.Path.Combine(App_Path(), "DotNetZip.dll")) Then
            zipControlAssemblyDLL = IO.Path.Combine(App_Path(), "DotNetZip.dll")
            blnUseFile = True
        End If


        Dim strDLLName As String = "Ionic_Zip_Reduced"
        Dim myAsm As Reflection.Assembly
        Dim myStream As Stream
        Dim binFile() As Byte
        Dim bytesCount As Long


        Dim zipControlType As Type = Nothing
        Dim strClassName As String = "Ionic.Zip.ZipFile"

        Dim zipControlInstance As Object = Nothing
        Dim zipMethodInfo As Reflection.MethodInfo = Nothing
        Dim zipZip As Reflection.MethodInfo = Nothing
        Dim zipMethodInfoD As Reflection.MethodInfo = Nothing
        Dim zipDisposeSub As Reflection.MethodInfo = Nothing
        Dim prpInfo As Reflection.PropertyInfo = Nothing
        Dim arrs() As Object = Nothing
        Dim result As Object = Nothing

        Dim myMethodCount As Integer = 0

        'Load the DLL
        myAsm = Reflection.Assembly.GetExecutingAssembly


        If Not File.Exists(zipControlAssemblyDLL) Then

            ' The resource name must match the project's embedded resource exactly; if it is
            ' absent, myStream is Nothing and the next line throws.
            myStream = myAsm.GetManifestResourceStream("ANSI-Editor." & strDLLName & ".dll")

            bytesCount = myStream.Length
            binFile = New Byte(bytesCount - 1) {}
            myStream.Position = 0
            myStream.Read(binFile, 0, CInt(bytesCount))

            ' CreateNew refuses to overwrite, which holds here because the path was just checked
            ' as missing.
            Dim outStream As New FileStream(zipControlAssemblyDLL, FileMode.CreateNew, FileAccess.Write)
            outStream.Write(binFile, 0, CInt(bytesCount))
            outStream.Close()
            outStream = Nothing

        End If

        If File.Exists(zipControlAssemblyDLL) Then
            ' The external DLL is loaded by path; the temporary copy is loaded from its bytes,
            ' which leaves the file unlocked so it can be deleted at the end.
            If blnUseFile Then
                zip = Reflection.Assembly.LoadFrom(zipControlAssemblyDLL)
            Else
                zip = Reflection.Assembly.Load(File.ReadAllBytes(zipControlAssemblyDLL))
            End If
        End If

        If TypeOf zip Is Reflection.Assembly Then
            blnUseRoy = True
        Else
            blnUseRoy = False
        End If

        If blnUseRoy Then


            Dim zipControlTypes() As Type = zip.GetTypes()

            'Get the Control Type in the Assembly you found
            For i As Integer = 0 To zipControlTypes.Count - 1
                ' The match is on the full name, so a library whose ZipFile type sits in another
                ' namespace would leave zipControlType as Nothing.
                If zipControlTypes(i).FullName = strClassName Then
                    zipControlType = zipControlTypes(i)
                    Exit For
                End If
            Next

            'Create an instance of the control
            zipControlInstance = Activator.CreateInstance(zipControlType)

            'Binds all (Public + Static) Control Properties

            Dim zipControlProperties() As Reflection.PropertyInfo = zipControlType.GetProperties()

            'Need the EventHandlerType of the Event to Create the Delegate of the Event.
            Dim zipEventType As Type = zipControlType.GetEvent("SaveProgress").EventHandlerType
            'Create a Delegate based on the current class Method ("zip_SaveProgress") and the EventHandler type
            Dim zipohHandlerDelegate As [Delegate] = [Delegate].CreateDelegate(zipEventType, Me, GetType(clsZipFolder).GetMethod("zip_SaveProgress", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public))
            'Add the Event
            Dim zipAddHandler As Reflection.MethodInfo = zipControlType.GetEvent("SaveProgress").GetAddMethod()
            zipAddHandler.Invoke(zipControlInstance, New Object() {zipohHandlerDelegate})

            Dim zipEventType1 As Type = zipControlType.GetEvent("AddProgress").EventHandlerType
            'Create a Delegate based on the current class Method ("zip_SaveProgress") and the EventHandler type
            Dim zipohHandlerDelegate1 As [Delegate] = [Delegate].CreateDelegate(zipEventType1, Me, GetType(clsZipFolder).GetMethod("zip_SaveProgress", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public))
            'Add the Event
            Dim zipAddHandler1 As Reflection.MethodInfo = zipControlType.GetEvent("AddProgress").GetAddMethod()
            zipAddHandler1.Invoke(zipControlInstance, New Object() {zipohHandlerDelegate1})

            Dim zipEventType2 As Type = zipControlType.GetEvent("ExtractProgress").EventHandlerType
            'Create a Delegate based on the current class Method ("zip_SaveProgress") and the EventHandler type
            Dim zipohHandlerDelegate2 As [Delegate] = [Delegate].CreateDelegate(zipEventType2, Me, GetType(clsZipFolder).GetMethod("zip_SaveProgress", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public))
            'Add the Event
            Dim zipAddHandler2 As Reflection.MethodInfo = zipControlType.GetEvent("ExtractProgress").GetAddMethod()
            zipAddHandler2.Invoke(zipControlInstance, New Object() {zipohHandlerDelegate2})

            myMethodCount = 0

            'Get The Method Info
            For Each zipMethodInfo In zipControlType.GetMethods()


                ' The scan keeps Save only in its single String overload, AddDirectory in a
                ' single-parameter overload, and Dispose in any form, counting each match.
                If zipMethodInfo.Name = "Save" Or zipMethodInfo.Name = "AddDirectory" Then

                    Dim MethodParameters() As Reflection.ParameterInfo

                    MethodParameters = zipMethodInfo.GetParameters()

                    If MethodParameters.Length = 1 Then

                        If zipMethodInfo.Name = "Save" Then

                            If MethodParameters(0).ParameterType Is GetType(String) Then

                                zipZip = zipMethodInfo

                                myMethodCount += 1

                            End If
                        End If
                        If zipMethodInfo.Name = "AddDirectory" Then
                            zipMethodInfoD = zipMethodInfo

                            myMethodCount += 1

                        End If
                    End If

                End If
                'Get the Sub Dispose
                If zipMethodInfo.Name = "Dispose" Then
                    zipDisposeSub = zipMethodInfo
                    myMethodCount += 1

                End If
                'Check that we've got all methods
                If myMethodCount = 3 Then Exit For
            Next

            'Add Param values to a Object() array (Allocating them)
            ReDim arrs(0)
            arrs(0) = sDirPath

            ' AddDirectory must run before Save, since Save writes only what has been added;
            ' Finally makes Dispose run even when either call fails.
            Try
                'Call the "AddDirectory" Method
                result = zipMethodInfoD.Invoke(zipControlInstance, arrs)

                'Alloc new values and recall a Method
                ReDim arrs(0)
                arrs(0) = sZipFile

                'Call the "Save" Method
                zipZip.Invoke(zipControlInstance, arrs)

            Finally
                zipDisposeSub.Invoke(zipControlInstance, Nothing)
            End Try
            zipControlInstance = Nothing
        End If
        zip = Nothing


        'Delete the control Assembly DLL File
        If File.Exists(zipControlAssemblyDLL) And blnUseFile = False Then

            Try
                File.Delete(zipControlAssemblyDLL)
            Catch ex As Exception

            End Try

        End If

    End Sub

    ''' <summary>
    ''' Passes the library's own sender and event arguments through unchanged, so ZipEvent listeners
    ''' get the library's progress data as plain EventArgs.
    ''' </summary>
    Public Sub zip_SaveProgress(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent ZipEvent(sender, e)
    End Sub

End Class

''' <summary>
''' Built-in key set; DefaultID and ID return the same constant, so code can recognize this set by
''' comparing an ID with DefaultID.
''' </summary>
<Serializable()>
Public Class DefaultKeysSet
    Inherits KeysSet

    Public Shared ReadOnly Property DefaultID As String
        Get
            Return "07ed518415cc4afcb9ab4d0fd7bb27fa"
        End Get
    End Property

    Public Overrides ReadOnly Property ID As String
        Get
            Return "07ed518415cc4afcb9ab4d0fd7bb27fa"
        End Get
    End Property
    Sub New()
        ' Entry i describes character set i+1; in VB strings "\n" is a literal backslash and n,
        ' not a line break, so whatever displays these must translate it.
        Tooltips(0) = ("CTRL+F1\nFor Character Set 1\nThin Outlines")
        Tooltips(1) = ("CTRL+F2\nFor Character Set 2\nDouble Outlines")
        Tooltips(2) = ("CTRL+F3\nFor Character Set 3\nOutset Outlines")
        Tooltips(3) = ("CTRL+F4\nFor Character Set 4\nInset Outlines")
        Tooltips(4) = ("CTRL+F5\nFor Character Set 5\nAll Greek")
        Tooltips(5) = ("CTRL+F6\nFor Character Set 6\nBlock Characters")
        Tooltips(6) = ("CTRL+SHIFT+F7\nFor Character Set 7\nEntertainment")
        Tooltips(7) = ("CTRL+F8\nFor Character Set 8\nArrows")
        Tooltips(8) = ("CTRL+F9\nFor Character Set 9\nMath")
        Tooltips(9) = ("CTRL+SHIFT+F10\nFor Character Set 10\nUemlaute")


        ' Upper bound 9 gives ten slots, one per tooltip above; each slot then gets a twelve-byte
        ' array of character codes.
        SetsInternal = New Array(9) {}

        SetsInternal(0) = New Byte() {
         &HDA, &HBF, &HC0, &HD9,
         &HC4, &HB3, &HC3, &HB4,
         &HC1, &HC2, &HC5, &HD7
        }


        SetsInternal(1) = New Byte() {
         &HC9, &HBB, &HC8, &HBC,
         &HCD, &HBA, &HCC, &HB9,
         &HCA, &HCB, &HCE, &HD8
        }

        SetsInternal(2) = New Byte() {
         &HD5, &HB8, &HD4, &HBE,
         &HCD, &HB3, &HC6, &HB5,
         &HCF, &HD1, &HD8, &H9B
        }

        SetsInternal(3) = New Byte() {
         &HD6, &HB7, &HD3, &HBD,
         &HC4, &HBA, &HC7, &HB6,
         &HD0, &HD2, &HD7, &H9C
        }

        SetsInternal(4) = New Byte() {
         &HE8, &HE9, &H99, &HEF,
         &HE3, &HEA, &HE4, &HF8,
         &HFB, &HFC, &HF4, &HF5
        }

        SetsInternal(5) = New Byte() {
         &HB0, &HB1, &HB2, &HDB,
         &HDF, &HDC, &HDD, &HDE,
         &HFE, &HFA, &H1, &H2
        }

        SetsInternal(6) = New Byte() {
         &H3, &H4, &H5, &H6,
         &HF0, &H7F, &HE, &HF,
         &H14, &H15, &HF1, &H9D
        }

        SetsInternal(7) = New Byte() {
         &H18, &H19, &H1E, &H1F,
         &H10, &H11, &H12, &H1D,
         &HAE, &HAF, &HF2, &HF3
        }

        SetsInternal(8) = New Byte() {
         &HA9, &HAA, &HFD, &HF6,
         &HAB, &HAC, &HA8, &H82,
         &H85, &H8A, &H90, &H95
        }

        SetsInternal(9) = New Byte() {
         &H84, &H94, &H81, &H8E,
         &H99, &H9A, &HE1, &H80,
         &H89, &H91, &H92, &H98
        }

        ' Label is set last, after both inherited tables are filled.
        Label = "Default Keys Set"
    End Sub
End Class
