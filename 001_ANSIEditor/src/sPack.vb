''' <summary>
''' Serializable records with Object-typed fields, covering yearly pack counts, pack summaries, pack
''' details with their file lists, and files that point back to a short pack record. The read-only
''' ValueMember and DisplayMember properties turn fields into strings with ToString, so each one
''' reads a field that must be set first.
''' </summary>
<Serializable()> Public Class sPackYear
    Public packs As Object
    Public year As Object
    Public ReadOnly Property ValueMember() As Object
        Get
            Return year.ToString
        End Get
    End Property
    Public ReadOnly Property DisplayMember() As Object
        Get
            ' Joins year and packs, so year 1995 with packs 12 gives "1995 (12)"; a null in either
            ' field throws when ToString is called.
            Return year.ToString & " (" & packs.ToString & ")"
        End Get
    End Property
End Class
<Serializable()> Public Class sPack
    Public filename As Object
    Public month As Object
    Public groups() As Object
    Public name As Object
    Public year As Object
    Public ReadOnly Property ValueMember() As Object
        Get
            Return name.ToString
        End Get
    End Property
    Public ReadOnly Property DisplayMember() As Object
        Get
            Return filename.ToString
        End Get
    End Property
End Class
<Serializable()> Public Class sPackDetail
    Public pack_file_location As Object
    Public files() As sPackFile
    Public month As Object
    Public name As Object
    Public uri As Object
    Public filename As Object
    Public groups() As Object
    Public year As Object
End Class
<Serializable()> Public Class sPackFile
    Public fullsize As Object
    Public thumbnail As Object
    Public filename As Object
    ''' <summary>
    ''' ThumbItem reads name from this pack and filename from the file to build its key, so both
    ''' must be set.
    ''' </summary>
    Public pack As sDetailPack
    Public file_location As Object
    Public uri As Object
    Public ReadOnly Property DisplayMember() As Object
        Get
            Return filename.ToString
        End Get
    End Property
    Public ReadOnly Property ValueMember() As Object
        Get
            Return filename.ToString
        End Get
    End Property
End Class
<Serializable()> Public Class sDetailPack
    Public filename As Object
    Public name As Object
    Public uri As Object
End Class
