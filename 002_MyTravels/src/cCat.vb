Imports Product_Registration
Imports DataStorageModule

''' <summary>
''' One friend or place, with its pictures
''' </summary>
Public Class cCat

  ''' <summary>
  ''' Gives access to the data file location and name, the decriptThis and encriptThis calls on
  ''' stored text, handleError for failures and ProductName for message captions.
  ''' </summary>
  Private oReg As clReg
  Private lCatID As Long
  Private sCatName As String
  Private sAddress As String
  Private sPhone As String
  Private sPhone2 As String
  Private sNote As String
  Private iTreeIcon As Short
  ''' <summary>
  ''' Set by setDetail only on a real change to one of the five text details; pictures carry their
  ''' own Update flag, so this one says nothing about them.
  ''' </summary>
  Private bUpdate As Boolean = False
  ''' <summary>
  ''' Pictures in the order they were loaded and then added; the cursor and GetImage index it from
  ''' 1, and SaveImageChanges walks it for pictures whose Update is set.
  ''' </summary>
  Private colImages As New Collection
  ''' <summary>
  ''' A 1-based cursor into colImages shared by FirstImage, NextImage and GetImage
  ''' </summary>
  Private iCurrentImage As Integer = 0

  Public Sub New(ByVal utilities As clReg, ByVal catID As Long, ByVal catName As String, ByVal address As String, _
                 ByVal phone As String, ByVal phone2 As String, ByVal note As String, ByVal treeIcon As Short)
    oReg = utilities
    lCatID = catID
    sCatName = catName
    sAddress = address
    sPhone = phone
    sPhone2 = phone2
    sNote = note
    iTreeIcon = treeIcon
    ' A failure while reading goes to handleError, and the entry keeps whatever pictures were read
    ' before it.
    Try
      Dim oData As New cldata
      If oData.Open(oReg.DataFilePath, oReg.DataFile) Then
        Dim ods As clDataSet = oData.GetDataSet("Images")
        ' A data file without an Images dataset gets an empty one with the three columns this loop
        ' and SaveImageChanges use; if even that can't be made, the Catch reports the file as
        ' corrupt.
        If ods Is Nothing Then
          Dim arr() As String = {"CatID", "ImageFile", "Note"}
          ods = oData.CreateDataSet("Images", arr)
          If ods Is Nothing Then
            Throw (New Exception("Data File is Corrupt!"))
          End If
        End If
        ' The loop body runs before the first NextRow, so the row that is current when the dataset
        ' is obtained is checked too; the RowCount test keeps an empty dataset out of the loop.
        If ods.RowCount > 0 Then
          Do
            ' CatID is kept as text, so entry 7 takes every row whose CatID field is "7"; file
            ' name and note are kept encrypted and are decrypted here.
            If ods.getField("CatID") = CStr(lCatID) Then
              colImages.Add(New cImage(oReg.decriptThis(ods.getField("ImageFile")), oReg.decriptThis(ods.getField("Note"))))
            End If
          Loop While ods.NextRow()
        End If
      End If
    Catch ex As Exception
      oReg.handleError(ex)
    End Try
  End Sub

  ' A changed detail marks the entry for SaveItemChanges
  Private Sub setDetail(ByRef sDetail As String, ByVal sValue As String)
    ' Only a real change flags the entry, so writing back unchanged text, as frmMain does for all
    ' five boxes at once, leaves it clean; under VB string comparison, Nothing and "" count as
    ' equal.
    If sDetail <> sValue Then
      sDetail = sValue
      bUpdate = True
    End If
  End Sub
  Public ReadOnly Property CatID() As Long
    Get
      CatID = lCatID
    End Get
  End Property
  Public Property CatName() As String
    Get
      CatName = sCatName
    End Get
    Set(ByVal value As String)
      setDetail(sCatName, value)
    End Set
  End Property
  Public Property Address() As String
    Get
      Address = sAddress
    End Get
    Set(ByVal value As String)
      setDetail(sAddress, value)
    End Set
  End Property
  Public Property Phone() As String
    Get
      Phone = sPhone
    End Get
    Set(ByVal value As String)
      setDetail(sPhone, value)
    End Set
  End Property
  Public Property Phone2() As String
    Get
      Phone2 = sPhone2
    End Get
    Set(ByVal value As String)
      setDetail(sPhone2, value)
    End Set
  End Property
  Public Property Note() As String
    Get
      Note = sNote
    End Get
    Set(ByVal value As String)
      setDetail(sNote, value)
    End Set
  End Property
  Public ReadOnly Property TreeIcon() As Short
    Get
      TreeIcon = iTreeIcon
    End Get
  End Property
  ''' <summary>
  ''' The public setter lets code outside the class clear or set the flag.
  ''' </summary>
  Public Property Update() As Boolean
    Get
      Update = bUpdate
    End Get
    Set(ByVal value As Boolean)
      bUpdate = value
    End Set
  End Property

  Public Function FirstImage() As cImage
    ' With no pictures GetImage returns Nothing, but the cursor still reads 1.
    iCurrentImage = 1
    FirstImage = GetImage(iCurrentImage)
  End Function
  ''' <summary>
  ''' At the end of the pictures, the cursor stays on the last one and Nothing is returned.
  ''' </summary>
  Public Function NextImage() As cImage
    ' Goes through GetImage so the cursor moves on: with three pictures and the cursor on 1, calls
    ' give pictures 2 and 3, then Nothing. A cursor still at 0 gives the first picture.
    If iCurrentImage < colImages.Count Then
      NextImage = GetImage(iCurrentImage + 1)
    Else
      NextImage = Nothing
    End If
  End Function
  ''' <summary>
  ''' The n-th picture, 1-based; the cursor moves onto it.
  ''' </summary>
  Public Function GetImage(ByVal n As Long) As cImage
    ' n is Long, so the range check comes before narrowing to Integer; n outside 1 to Count leaves
    ' the cursor where it was.
    If n >= 1 And n <= colImages.Count Then
      iCurrentImage = CInt(n)
      GetImage = CType(colImages(iCurrentImage), cImage)
    Else
      GetImage = Nothing
    End If
  End Function

  ''' <summary>
  ''' Copies the chosen file into the data folder under a new name; it is kept with its note
  ''' until SaveImageChanges writes it.
  ''' </summary>
  Public Function AddImage(ByVal imageFile As String, ByVal note As String) As cImage
    Try
      ' Entry 7 and beach.jpg give CAT7_, then the GUID as 32 hex digits without hyphens, then
      ' .jpg; the GUID keeps names apart when the same file is added twice.
      Dim sFileName As String = "CAT" & CStr(lCatID) & "_" & Guid.NewGuid.ToString("N") & IO.Path.GetExtension(imageFile)
      ' File.Copy does not overwrite, so an existing name throws; any failure here adds nothing
      ' and returns Nothing.
      IO.File.Copy(imageFile, oReg.DataFilePath & sFileName)
      AddImage = New cImage(sFileName, note)
      ' Flagged so that SaveImageChanges writes a row for it; pictures loaded from the file start
      ' unflagged.
      AddImage.Update = True
      colImages.Add(AddImage)
    Catch ex As Exception
      oReg.handleError(ex)
      AddImage = Nothing
    End Try
  End Function

  Public Sub SaveImageChanges()
    Try
      Dim oData As New cldata
      If oData.Open(oReg.DataFilePath, oReg.DataFile) Then
        Dim ods As clDataSet = oData.GetDataSet("Images")
        For Each oImage As cImage In colImages
          ' AndAlso keeps AddRow from running for unflagged pictures, so a save adds rows only for
          ' pictures not yet written and none for those already in the file.
          If oImage.Update AndAlso ods.AddRow() Then
            ods.setField("CatID", CStr(lCatID))
            ods.setField("ImageFile", oReg.encriptThis(oImage.ImageFileName))
            ods.setField("Note", oReg.encriptThis(oImage.Note))
          End If
        Next
        ' Flags are cleared only after the file is saved, so after a failed save the next call
        ' writes the same pictures.
        If oData.Save() Then
          For Each oImage As cImage In colImages
            oImage.Update = False
          Next
        Else
          MsgBox("Unable to Save Changes ...", MsgBoxStyle.Critical, oReg.ProductName)
        End If
      End If
    Catch ex As Exception
      oReg.handleError(ex)
    End Try
  End Sub
End Class
