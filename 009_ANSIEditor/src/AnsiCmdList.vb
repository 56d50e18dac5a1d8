Imports System.Drawing
Imports System.Runtime.Serialization.Formatters.Soap

''' <summary>
''' Liste beinhaltet methoden um eine CmdListe zu füllen
''' Die Liste wird arbeitet zugleich als eigenständige 
''' Editor Engine, rein für die Bearbeitung von AnsiCmd's Objekte
''' Hier zu sehen ist die Liste eine Sammlung für AnsiCmd-Items 
''' </summary>
''' <remarks>Mögliche Operations.
''' Sequenzierungs Mechanismen  
''' 1.Konvertierungen zwischen CmdList und Bitmap oder sonstigen Grafikformaten wie ANSI PIC etc.
''' 2.Konvertierungen zwischen CmdList und Textblöcken mit oder ohne Steuerzeichen.
''' * Innerhalb eines Typen:- Neu Definieren der einer Laufbreite, Autowrap Funktion, Bereitstellung der nötigen Instrumente
''' Benötigt wird für die Einbettung eine klare Trennung als auch ein veränderter Status der Paramter. 
''' Im Hinblick auf eine GUI: (Über Properties) relativer Offset/Abstand und setzen der Color/Font/Schriftart Paramter an der gesetzten Position.
''' Damit sind Screen wie auch Hintergründe entsprechend abbildbar.
''' 3. AnsiScriptFunctionen können dabei dieselben sein, da es im Endeffekt seine Anzeigen in Textblöcken erfolgen. 
''' AnsiDisplayFunktionen sind dabei die unteren, da sie dann aber über die jeweilige Endung von Textausgabemedium definiert Wird. Bei Ascii medium eine ANS, LOG oder NFO Datei. Wird an einen Medium geleitet welches Grafikkartenmäßige Schirmeausgabe einstellt erfolgt das entsprechend.
''' Damit ist eine Editorengine für gesamte Textformate, bzw.Logikblöcke geschaffen, welche eine Ausgabe als auch Ansteurungen im eigenen Ansteurungsformat für relative plazierte Daten in compressed format bereit stellt.
''' Ausserdem ist es dann noch zwischen XBin, Bin, Pcb, ... Formaten für Textgrafik konvertierbar.für 4 Byte.Hier wird ein uint32 auf BitSchablonen verteilt.Darunter Wörter, Buchstaben, Symbole, Texte als auch Steuerzeichen zu verstehen
'''
''' Nur für das Einlesen ist es nötig ,daß ein Auto Pointer Inkrement vorgenommen wird. Bei AnsiCmd's wird eine gewöhnliche einfache Liste mit Einträgen behandelt.
''' </remarks>
Public Class AnsiCmdList
    Inherits List(Of AnsiCmd)
    Implements IDisposable

    ''' <summary>
    ''' -1 means no current item. It is the start value and the value MoveFirst sets on an empty
    ''' list.
    ''' </summary>
    Public Property CurrentPosition As Integer = -1
    ''' <summary>
    ''' Die Datei, welche zum Lesen oder Schreiben geöffnet wird
    ''' </summary>
    Public WithEvents afile As New FileTypeANS(80)
    ''' <summary>
    ''' Nothing until InitAnsFileTyp runs, and FireLoadFinished reads it.
    ''' </summary>
    Public cmdcounts As CmdList


    ''' <summary>
    ''' DELEGATE Variables
    ''' </summary>
    Dim del As MulticastDelegate = Nothing
    Dim loadFinishedDelegate As [Delegate] = Nothing
    Dim progressDelegate As [Delegate] = Nothing
    Dim stateChangedDelegate As [Delegate] = Nothing

    Friend Sub FireLoadFinished(sender As Object, e As EventArgs)
        Dim oresult As Object = Nothing
        ' The count table is written to the console before the caller is notified.
        Dim allcmds(,) As Object = cmdcounts.toArray
        For i As Integer = 0 To UBound(allcmds, 2)
            Console.WriteLine(allcmds(0, i).ToString.PadLeft(3, " "c) & " " & allcmds(1, i).ToString.PadLeft(25, " "c) & " " & allcmds(2, i).ToString.PadLeft(6, " "c))
        Next
        If loadFinishedDelegate IsNot Nothing Then
            Try
                ' The delegate is called with three arguments (this list, sender, e) and must
                ' accept exactly those. Any exception, including a signature mismatch, is
                ' caught so that the callback never stops the load.
                oresult = loadFinishedDelegate.DynamicInvoke(Me, sender, e)
            Catch ex As Exception
            End Try
        End If
    End Sub

    Friend Sub FireProgres(sender As Object, e As EventArgs)
        Dim oresult As Object = Nothing
        If progressDelegate IsNot Nothing Then
            Try
                oresult = progressDelegate.DynamicInvoke(Me, sender, e)
            Catch ex As Exception
            End Try
        End If
    End Sub
    Friend Sub FireStateChanged(sender As Object, e As eStatus)
        Dim oresult As Object = Nothing
        If stateChangedDelegate IsNot Nothing Then
            Try
                oresult = stateChangedDelegate.DynamicInvoke(Me, sender, e)
            Catch ex As Exception
            End Try
        End If
    End Sub


    Public Sub InitAnsFileTyp(ByVal sFile As String, Optional d As [Delegate] = Nothing, Optional prgsd As [Delegate] = Nothing, Optional stsd As [Delegate] = Nothing)
        If afile IsNot Nothing Then
            afile = Nothing
            Me.Clear()
        End If
        loadFinishedDelegate = d
        progressDelegate = prgsd
        stateChangedDelegate = stsd
        ' A fresh count table per load, so the counts cover only this file. It must exist
        ' before Load, because each new command increments it.
        cmdcounts = New CmdList
        afile = New FileTypeANS(80)
        AddHandler afile.NewAnsiCommand, AddressOf NewAnsiCommandevent
        AddHandler afile.LoadFinished, AddressOf FireLoadFinished
        AddHandler afile.ReportProgress, AddressOf FireProgres
        AddHandler afile.StateChanged, AddressOf FireStateChanged
        ' Load runs only after the delegates and handlers are in place; commands raised before
        ' that point would be lost.
        afile.Load(sFile, Nothing)
    End Sub

    Sub New()
        MyBase.New()
    End Sub

    Sub MoveFirst()
        If Me.Count > 0 Then
            _CurrentPosition = 0
        Else
            _CurrentPosition = -1
        End If
    End Sub

    Sub MoveLast()
        If Me.Count > 0 Then
            _CurrentPosition = Me.Count - 1
        Else
            MoveFirst()
        End If
    End Sub

    Function MoveNext() As Boolean
        Dim result As Boolean = False

        ' At the last item the position stays put. From -1 on a non-empty list it moves to 0.
        If Me.Count > 0 And _CurrentPosition + 1 < Me.Count Then
            _CurrentPosition = _CurrentPosition + 1
            result = True
        End If
        Return result
    End Function

    Function MovePrevious() As Boolean
        Dim result As Boolean = False

        ' The position never moves below 0 here.
        If Me.Count > 0 And _CurrentPosition - 1 >= 0 Then
            _CurrentPosition = _CurrentPosition - 1
            result = True
        End If
        Return result
    End Function
    ''' <summary>
    ''' Adds a AnsCmd Item to Collection
    ''' </summary>
    ''' <param name="t"></param>  enumAnsiCommands
    ''' <param name="att"></param>  enumAttributeValueTypes
    ''' <param name="val"></param>  int
    ''' <param name="pos"></param>  Point
    ''' <returns></returns>
    Public Function AddAndMoveNext(ByVal t As enumAnsiCommands, _
                Optional ByVal att As enumAttributeValueTypes = enumAttributeValueTypes.None, _
                Optional ByVal val As Integer = Nothing, _
                Optional ByVal pos As Point = Nothing, _
                Optional ByVal str As String = "", _
                Optional ByVal aa As AnsiAttr = Nothing) As Object
        Dim acmd As AnsiCmd

        acmd = New AnsiCmd(t, att, val, pos, str, aa)
        If acmd IsNot Nothing Then
            Me.Add(acmd)
            ' The cursor jumps to the new last item, whatever its previous position.
            _CurrentPosition = Me.Count - 1
        End If
        Return _CurrentPosition

    End Function


    Function CurrentItem() As AnsiCmd
        ' A position of -1, or one past the end, yields Nothing instead of an exception.
        If _CurrentPosition > -1 And _CurrentPosition < Me.Count And Me.Count > 0 Then
            Return Me.Item(_CurrentPosition)
        Else
            Return Nothing
        End If
    End Function

    Public Function FindNextTyp(ByVal t As enumAnsiCommands, Optional offset As Integer = 0) As Integer
        Dim result As Integer = -1
        ' A negative offset is treated as 0. The item at offset is included, so pass i + 1 to
        ' continue after a hit at i. An offset at or past Count returns -1.
        If offset < 0 Then
            offset = 0
        End If
        If (Me.Count > 0 And Me.Count > offset) Then
            For i As Integer = offset To Me.Count - 1
                If Me.Item(i).Typ = t Then
                    result = i
                    Exit For
                End If
            Next
        End If


        Return result
    End Function

    Public Function FindFirstTyp(ByVal t As enumAnsiCommands) As Integer
        Return FindNextTyp(t)
    End Function

    Public Function FindLastTyp(ByVal t As enumAnsiCommands) As Integer
        Dim result As Integer = -1
        If Me.Count > 0 Then
            For i As Integer = Me.Count - 1 To 0 Step -1
                If Me.Item(i).Typ.Equals(t) Then
                    result = i
                    Exit For
                End If
            Next
        End If


        Return result
    End Function

    Public Function CountTyp(ByVal t As enumAnsiCommands) As Integer
        Dim result As Integer = 0
        If Me.Count > 0 Then

            For i As Integer = 0 To Me.Count - 1
                If Me.Item(i).Typ.Equals(t) Then
                    result += 1

                End If
            Next
        End If

        Return result
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Me.Count > 0 Then
            Me.Clear()
        End If
    End Sub

    Private Sub NewAnsiCommandevent(t As enumAnsiCommands, att As enumAttributeValueTypes, val As Integer, pos As Point, str As String, aa As AnsiAttr)
        ' Each command is counted and appended, so the per-type counts match the list entries
        ' added while loading.
        cmdcounts.Increment(t)
        AddAndMoveNext(t, att, val, pos, str, aa)
    End Sub

    Public Class CmdList
        Inherits Hashtable

        Public Sub New()
            Dim cmdValue As Integer
            ' Keys are stored as boxed Integer, not as the enum, because a Hashtable treats a
            ' boxed enum and a boxed Integer with the same value as different keys. Every enum
            ' value starts at 0, so Increment always finds its key.
            For Each cmdValue In [Enum].GetValues(GetType(enumAnsiCommands))
                Me.Add(cmdValue, 0)
            Next
        End Sub

        Public Sub Increment(k As enumAnsiCommands)
            ' The key must be converted with CInt to match the Integer keys added in New; an
            ' enum key would miss them.
            Me(CInt(k)) += 1
        End Sub

        Public Function toList(Optional exclZero As Boolean = False) As List(Of CmdCntItem)
            Dim cmdType As enumAnsiCommands
            Dim result As New List(Of CmdCntItem)
            Dim value As Object, key As Object
            Dim item As CmdCntItem
            ' Hashtable order is not defined, so the result is not in enum order; sort with
            ' CmdCntItemSorter where order matters.
            For Each key In Me.Keys
                value = Me(key)
                ' And binds tighter than Or, so this reads Not exclZero Or (exclZero And count
                ' > 0). With exclZero False every type is returned, with True only types that
                ' occur.
                If Not exclZero Or exclZero And CLng(value) > 0 Then
                    cmdType = CType(CInt(key), enumAnsiCommands)
                    item = New CmdCntItem
                    item.ID = CInt(key)
                    item.Label = cmdType.ToString
                    item.Count = CLng(value)
                    result.Add(item)
                End If
            Next
            Return result
        End Function

        Public Function toArray() As Object(,)
            ' Row 0 holds the key, row 1 the type name and row 2 the count, with one column
            ' per command type.
            Dim result(2, Me.Count - 1) As Object
            Dim cmdType As enumAnsiCommands
            Dim idx As Integer = 0
            Dim value As Object, key As Object
            For Each key In Me.Keys
                value = Me(key)
                cmdType = CType(CInt(key), enumAnsiCommands)
                result(0, idx) = key
                result(1, idx) = cmdType.ToString
                result(2, idx) = value
                idx += 1
            Next
            Return result
        End Function
    End Class

End Class

Public Class CmdCntItem
    Public Property ID As Integer
    Public Property Label As String
    Public Property Count As Long
End Class

<Serializable()>
Public Class CmdCntItemSorter
    Implements IComparer(Of CmdCntItem)

    Public Function Compare(p1 As CmdCntItem, p2 As CmdCntItem) As Integer
        ' The arguments are swapped to sort by count in descending order: counts 3 and 10 sort
        ' as 10, 3.
        Return p2.Count.CompareTo(p1.Count)
    End Function

    ''' <summary>
    ''' The interface method forwards to Compare, so List.Sort and direct calls give the same
    ''' order.
    ''' </summary>
    Public Function Compare1(x As CmdCntItem, y As CmdCntItem) As Integer Implements IComparer(Of CmdCntItem).Compare
        Return Compare(x, y)
    End Function
End Class
