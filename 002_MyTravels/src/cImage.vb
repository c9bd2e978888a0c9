''' <summary>
''' One picture of a friend or place: a file in the data folder and its note
''' </summary>
Public Class cImage

  Private sImageFileName As String
  Private sNote As String
  Private bUpdate As Boolean = False

  Public Sub New(ByVal imageFileName As String, ByVal note As String)
    sImageFileName = imageFileName
    sNote = note
  End Sub
  Public ReadOnly Property ImageFileName() As String
    Get
      ImageFileName = sImageFileName
    End Get
  End Property
  Public ReadOnly Property Note() As String
    Get
      Note = sNote
    End Get
  End Property
  ''' <summary>
  ''' Set while the picture is not yet saved to the data file
  ''' </summary>
  Public Property Update() As Boolean
    Get
      Update = bUpdate
    End Get
    Set(ByVal value As Boolean)
      bUpdate = value
    End Set
  End Property
End Class
