' Keeps the list of friend and place entries (cCat objects) read from the "Category" dataset of
' the data file, along with window and view settings kept in a "Settings" dataset. Each method
' opens the file again through cldata, using oReg's path and file name. It then walks a clDataSet
' row cursor with getField and NextRow, and saves straight away. Stored text goes through
' oReg.encriptThis on the way out and decriptThis on the way in. Errors are passed to
' oReg.handleError. InitializeAppSettings has to run before SaveAppSettings, because only it
' creates the Settings dataset. loadCatCollection fills colCats, which the navigation methods then
' step through with one shared 1-based cursor.
Option Strict On

Imports System.Windows.Forms
Imports Product_Registration
Imports DataStorageModule

Public Class cMyFriends

  ''' <summary>
  ''' oReg is the object given to the constructor. It supplies the data file location, the text
  ''' transforms for stored fields, error reporting and the product name shown in message boxes.
  ''' </summary>
  Private oReg As clReg
  ''' <summary>
  ''' Entries are keyed "CAT" plus their CatID, for example "CAT7". GetItem and DeleteItem use these
  ''' keys, and navigation uses positions starting at 1.
  ''' </summary>
  Private colCats As New Collection
  ''' <summary>
  ''' The cursor is shared by FirstItem, NextItem, PreviousItem and LastItem. A value of 0 means no
  ''' entry has been visited yet, so the first NextItem lands on position 1.
  ''' </summary>
  Private iCurrentItemIndex As Long = 0
  ''' <summary>
  ''' These are defaults. They are written to the file only when Settings has no row, and are then
  ''' replaced by the stored values.
  ''' </summary>
  Private iAppView As Integer = 2
  Private iAppMode As Integer = 0
  Private iAppWidth As Integer = 712
  Private iAppHeight As Integer = 503
  ''' <summary>
  ''' The default window is centred, and this relies on iAppHeight and iAppWidth being initialised
  ''' first, as declaration order ensures. On a 1920x1080 screen, (1080 - 503) / 2 = 288.5, which
  ''' CInt rounds to the even value 288, and (1920 - 712) / 2 gives 604.
  ''' </summary>
  Private iAppTop As Integer = CInt((My.Computer.Screen.Bounds.Height - iAppHeight) / 2)
  Private iAppLeft As Integer = CInt((My.Computer.Screen.Bounds.Width - iAppWidth) / 2)
  Private bAppShowToolBar As Boolean = True
  Private bAppShowStatusBar As Boolean = True

  Public Property AppShowStatusBar() As Boolean
    Get
      AppShowStatusBar = bAppShowStatusBar
    End Get
    Set(ByVal value As Boolean)
      bAppShowStatusBar = value
    End Set
  End Property
  Public Property AppShowToolBar() As Boolean
    Get
      AppShowToolBar = bAppShowToolBar
    End Get
    Set(ByVal value As Boolean)
      bAppShowToolBar = value
    End Set
  End Property
  Public Property AppHeight() As Integer
    Get
      AppHeight = iAppHeight
    End Get
    Set(ByVal value As Integer)
      iAppHeight = value
    End Set
  End Property
  Public Property AppWidth() As Integer
    Get
      AppWidth = iAppWidth
    End Get
    Set(ByVal value As Integer)
      iAppWidth = value
    End Set
  End Property
  Public Property AppLeft() As Integer
    Get
      AppLeft = iAppLeft
    End Get
    Set(ByVal value As Integer)
      iAppLeft = value
    End Set
  End Property
  Public Property AppTop() As Integer
    Get
      AppTop = iAppTop
    End Get
    Set(ByVal value As Integer)
      iAppTop = value
    End Set
  End Property
  Public Property AppMode() As Integer
    Get
      AppMode = iAppMode
    End Get
    Set(ByVal iModeVal As Integer)
      iAppMode = iModeVal
    End Set
  End Property
  Public Property AppView() As Integer
    Get
      AppView = iAppView
    End Get
    Set(ByVal iAppViewVal As Integer)
      iAppView = iAppViewVal
    End Set
  End Property
  ''' <summary>
  ''' Callers get the same Collection object this class navigates and saves, so adding or removing
  ''' through it affects those methods too.
  ''' </summary>
  Public ReadOnly Property FriendsAndPlacesCollection() As Collection
    Get
      FriendsAndPlacesCollection = colCats
    End Get
  End Property

  Public Sub New(ByRef utilities As clReg)
    MyBase.New()
    oReg = utilities
  End Sub

  ''' <summary>
  ''' If the Settings dataset is missing, it is created and seeded with one row from the current
  ''' defaults, so the read-back below finds a value in every column. A missing file or a bad stored
  ''' value goes to handleError, and any field not yet read keeps its current value.
  ''' </summary>
  Public Sub InitializeAppSettings()

    Try
      Dim oData As New cldata

      If oData.Open(oReg.DataFilePath, oReg.DataFile) Then
        With oData
          Dim ods As clDataSet = .GetDataSet("Settings")
          If ods Is Nothing Then
            ' These column names must match those used by setField and getField in both settings
            ' methods; the view setting is stored as "PictureView".
            Dim arr() As String = {"PictureView", "AppMode", "AppHeight", "AppWidth", "AppLeft", "AppTop", _
                                    "AppShowStatusBar", "AppShowToolBar"}
            ods = .CreateDataSet("Settings", arr)
            If ods Is Nothing Then
              Throw (New Exception("Data File is Corrupt!" & vbNewLine & "Please Contact Melravan Consulting."))
            End If
          End If
          ' Only an empty dataset gets a row. That row is saved before the read-back so the file
          ' and the fields agree.
          If ods.RowCount = 0 Then
            ods.AddRow()
            ods.setField("PictureView", iAppView.ToString)
            ods.setField("AppMode", iAppMode.ToString)
            ods.setField("AppTop", iAppTop.ToString)
            ods.setField("AppLeft", iAppLeft.ToString)
            ods.setField("AppWidth", iAppWidth.ToString)
            ods.setField("AppHeight", iAppHeight.ToString)
            ods.setField("AppShowStatusBar", bAppShowStatusBar.ToString)
            ods.setField("AppShowToolBar", bAppShowToolBar.ToString)
            .Save()
          End If
          ' CType parses the stored strings, so "2" becomes 2 and "True" becomes True. Text that
          ' cannot be parsed throws, and the exception reaches handleError.
          iAppView = CType(ods.getField("PictureView"), Integer)
          iAppMode = CType(ods.getField("AppMode"), Integer)
          iAppTop = CType(ods.getField("AppTop"), Integer)
          iAppLeft = CType(ods.getField("AppLeft"), Integer)
          iAppWidth = CType(ods.getField("AppWidth"), Integer)
          iAppHeight = CType(ods.getField("AppHeight"), Integer)
          bAppShowStatusBar = CType(ods.getField("AppShowStatusBar"), Boolean)
          bAppShowToolBar = CType(ods.getField("AppShowToolBar"), Boolean)

        End With
      Else
        Throw (New Exception("Data File Not Found!" & vbNewLine & "Please Contact Melravan Consulting."))
      End If

    Catch ex As Exception
      oReg.handleError(ex)
    End Try

  End Sub
  ''' <summary>
  ''' Writes the current field values into the Settings row at the cursor and saves. If the file
  ''' cannot be opened, nothing is written and no error is reported.
  ''' </summary>
  Public Sub SaveAppSettings()
    Try
      Dim oData As New cldata

      If oData.Open(oReg.DataFilePath, oReg.DataFile) Then
        With oData
          Dim ods As clDataSet = .GetDataSet("Settings")
          ods.setField("PictureView", iAppView.ToString)
          ods.setField("AppMode", iAppMode.ToString)
          ods.setField("AppTop", iAppTop.ToString)
          ods.setField("AppLeft", iAppLeft.ToString)
          ods.setField("AppWidth", iAppWidth.ToString)
          ods.setField("AppHeight", iAppHeight.ToString)
          ods.setField("AppShowStatusBar", bAppShowStatusBar.ToString)
          ods.setField("AppShowToolBar", bAppShowToolBar.ToString)
          .Save()
        End With
      End If
    Catch ex As Exception
      oReg.handleError(ex)
    End Try
  End Sub
  ''' <summary>
  ''' Builds colCats from every Category row, turning stored text back through decriptThis. It
  ''' returns False when the file cannot be opened or when any step throws, and any entries already
  ''' added stay in colCats.
  ''' </summary>
  Public Function loadCatCollection() As Boolean
    Dim ocat As cCat

    Try
      Dim oData As New cldata
      If oData.Open(oReg.DataFilePath, oReg.DataFile) Then

        With oData
          Dim ods As clDataSet = .GetDataSet("Category")
          If ods Is Nothing Then
            ' AddFriend, SaveItemChanges and DeleteItem use these same column names.
            Dim arr() As String = {"CatID", "CatName", "Address", "Phone", "Phone2", "Note", "TreeIcon"}
            ods = .CreateDataSet("Category", arr)
            If ods Is Nothing Then
              Throw (New Exception("Data File is Corrupt!" & vbNewLine & "Please Contact Melravan Consulting."))
            Else
              ' A newly created dataset gets a placeholder with CatID -1, which the loop below
              ' never turns into an entry.
              If ods.setField("CatID", CStr(-1)) Then
                If ods.setField("CatName", "Blank Row") Then
                  .Save()
                End If
              End If
            End If
          End If

          If ods.RowCount > 0 Then
            ' The body handles the current row before NextRow is first called, and the loop stops
            ' once NextRow returns False.
            Do
              If IsNumeric(ods.getField("CatID")) Then
                ' Only rows with a numeric CatID of 0 or more become entries.
                If CLng(ods.getField("CatID")) > -1 Then
                  ocat = New cCat(oReg, CLng(ods.getField("CatID")), _
                                        oReg.decriptThis(ods.getField("CatName")), _
                                        oReg.decriptThis(ods.getField("Address")), _
                                        oReg.decriptThis(ods.getField("Phone")), _
                                        oReg.decriptThis(ods.getField("Phone2")), _
                                        oReg.decriptThis(ods.getField("Note")), _
                                        CShort(CInt(ods.getField("TreeIcon"))))
                  ' Collection.Add throws on a duplicate key. Two rows with the same CatID
                  ' therefore end the load in the Catch, and the method returns False.
                  colCats.Add(ocat, "CAT" & ods.getField("CatID"))
                End If
              End If
            Loop While ods.NextRow()
          End If

          loadCatCollection = True
        End With
      Else
        loadCatCollection = False
      End If

    Catch ex As Exception
      oReg.handleError(ex)
      loadCatCollection = False
    End Try
  End Function
  ''' <summary>
  ''' For each entry flagged Update, this finds the row with its CatID, writes the fields through
  ''' encriptThis and saves. The flag is cleared only when the save succeeds. The file is opened
  ''' again for each changed entry.
  ''' </summary>
  Public Sub SaveItemChanges()
    Dim oCat As cCat

    Try
      For Each oCat In colCats
        If oCat.Update Then
          Dim oData As New cldata

          If oData.Open(oReg.DataFilePath, oReg.DataFile) Then
            With oData
              Dim ods As clDataSet = .GetDataSet("Category")
              Do
                If IsNumeric(ods.getField("CatID")) Then
                  If CLng(ods.getField("CatID")) = oCat.CatID Then
                    ods.setField("CatName", oReg.encriptThis(oCat.CatName))
                    ods.setField("Address", oReg.encriptThis(oCat.Address))
                    ods.setField("Phone", oReg.encriptThis(oCat.Phone))
                    ods.setField("Phone2", oReg.encriptThis(oCat.Phone2))
                    ods.setField("Note", oReg.encriptThis(oCat.Note))
                    ods.setField("TreeIcon", oCat.TreeIcon.ToString)
                    If .Save() Then
                      oCat.Update = False
                    Else
                      MsgBox("Unable to Save Changes ...", MsgBoxStyle.Critical, oReg.ProductName)
                    End If
                    ' Scanning stops at the matching row. If no row matches, the loop runs out at
                    ' the last row and the entry stays flagged.
                    Exit Do
                  End If
                End If
              Loop While ods.NextRow
            End With
          End If
        End If
        ' Images are saved for every entry, whether or not its own fields changed.
        oCat.SaveImageChanges()
      Next

    Catch ex As Exception
      oReg.handleError(ex)
    End Try
  End Sub
  ''' <summary>
  ''' Returns True at the first entry or image whose Update is set. Walking the images uses each
  ''' entry's FirstImage and NextImage, so reading this property moves that image cursor.
  ''' </summary>
  Public ReadOnly Property ChangesExist() As Boolean
    Get
      Dim myChanges As Boolean = False
      Dim oCat As cCat
      Dim oImage As cImage

      For Each oCat In colCats
        If oCat.Update Then
          myChanges = True
          Exit For
        End If
        oImage = oCat.FirstImage
        While Not oImage Is Nothing
          If oImage.Update Then
            myChanges = True
            Exit For
          End If
          oImage = oCat.NextImage
        End While
      Next
      ChangesExist = myChanges
    End Get
  End Property
  ''' <summary>
  ''' Adds a Category row and a matching entry, returning the entry, or Nothing if saving fails or
  ''' anything throws.
  ''' </summary>
  Public Function AddFriend() As cCat
    Dim ocat As cCat

    Try
      Dim lngMaxCatID As Long = 0, lngCatID As Long

      Dim oData As New cldata

      If oData.Open(oReg.DataFilePath, oReg.DataFile) Then
        With oData
          Dim ods As clDataSet = .GetDataSet("Category")
          Do
            If IsNumeric(ods.getField("CatID")) Then
              lngCatID = CLng(ods.getField("CatID"))
              If lngCatID > lngMaxCatID Then
                lngMaxCatID = lngCatID
              End If
            End If
          Loop While ods.NextRow
          ' The new CatID is one more than the largest numeric CatID, starting from 0. For
          ' example, CatIDs 3, 7 and -1 give 8, and a file holding only the -1 placeholder gives
          ' 1.
          lngMaxCatID += 1
          If ods.AddRow Then
            ods.setField("CatID", CStr(lngMaxCatID))
            ods.setField("CatName", oReg.encriptThis("New Friend or Place"))
            ods.setField("TreeIcon", "1")
          End If
        End With
      End If
      If oData.Save Then
        ' The entry in memory holds the plain name while the file holds its encriptThis form, the
        ' same pairing loadCatCollection produces when it reads the row back.
        ocat = New cCat(oReg, lngMaxCatID, "New Friend or Place", "", "", "", "", 1)
        colCats.Add(ocat, "CAT" & CStr(lngMaxCatID))
        AddFriend = ocat
      Else
        MsgBox("Unable to Save Changes ...", MsgBoxStyle.Critical, oReg.ProductName)
        AddFriend = Nothing
      End If
    Catch ex As Exception
      oReg.handleError(ex)
      AddFriend = Nothing
    End Try

  End Function
  ''' <summary>
  ''' Removes the entry's Image rows and their files first, then its Category row, then the
  ''' collection entry, saving after each row deletion.
  ''' </summary>
  Public Sub DeleteItem(ByVal catID As Long)
    Try
      Dim oData As New cldata
      If oData.Open(oReg.DataFilePath, oReg.DataFile) Then

        With oData
          Dim ods As clDataSet = .GetDataSet("Images")
          Dim sImageFile As String
          Dim bDeleted As Boolean
          Do
            bDeleted = False
            If IsNumeric(ods.getField("CatID")) Then
              ' The stored CatID is compared as a Double against the Long argument, so "12"
              ' matches 12.
              If CDbl(ods.getField("CatID")) = catID Then
                sImageFile = oReg.decriptThis(ods.getField("ImageFile"))
                If ods.DeleteRow() Then
                  bDeleted = True
                  If .Save Then
                    ' The file is deleted only after the row deletion has been saved. Its path is
                    ' the data folder joined directly to the stored name, with no separator added.
                    My.Computer.FileSystem.DeleteFile(oReg.DataFilePath & sImageFile)
                  Else
                    MsgBox("Unable to Save Changes ...", MsgBoxStyle.Critical, oReg.ProductName)
                  End If
                End If
              End If
            End If
            ' DeleteRow moves the cursor back to row 1, which is read again before moving on
          Loop While bDeleted OrElse ods.NextRow

          ods = .GetDataSet("Category")
          Do
            If IsNumeric(ods.getField("CatID")) Then
              If CDbl(ods.getField("CatID")) = catID Then
                ' If the row cannot be deleted, the scan stops and the entry stays in colCats.
                If Not ods.DeleteRow() Then
                  Exit Do
                End If
                If Not .Save Then
                  MsgBox("Unable to Save Changes ...", MsgBoxStyle.Critical, oReg.ProductName)
                Else
                  ' The entry leaves the list only once its removal is saved
                  colCats.Remove("CAT" & CStr(catID))
                End If
                Exit Do
              End If
            End If
          Loop While ods.NextRow

        End With
      End If

    Catch ex As Exception
      oReg.handleError(ex)
    End Try
  End Sub
  ''' <summary>
  ''' An unknown catID makes the Collection lookup throw. The error is reported through handleError
  ''' and the method returns Nothing.
  ''' </summary>
  Public Function GetItem(ByVal catID As Long) As cCat
    Try
      Return CType(colCats(key:="CAT" & CStr(catID)), cCat)
    Catch ex As Exception
      oReg.handleError(ex)
      Return Nothing
    End Try
  End Function
  ''' <summary>
  ''' Moving past the end puts the cursor back, so further calls keep returning Nothing while the
  ''' cursor stays on the last entry.
  ''' </summary>
  Public Function NextItem() As cCat

    Try
      iCurrentItemIndex += 1
      If iCurrentItemIndex <= colCats.Count Then
        NextItem = CType(colCats.Item(iCurrentItemIndex), cCat)
      Else
        ' This undoes the increment above, so the cursor never points past Count.
        iCurrentItemIndex -= 1
        NextItem = Nothing
      End If

    Catch ex As Exception
      iCurrentItemIndex -= 1
      NextItem = Nothing
    End Try
  End Function
  ''' <summary>
  ''' The cursor does not go below 1, so at the start this keeps returning the first entry. It
  ''' returns Nothing only when the collection is empty.
  ''' </summary>
  Public Function PreviousItem() As cCat
    Try
      iCurrentItemIndex -= 1
      If iCurrentItemIndex < 1 Then
        iCurrentItemIndex = 1
        If colCats.Count > 0 Then
          PreviousItem = CType(colCats.Item(iCurrentItemIndex), cCat)
        Else
          PreviousItem = Nothing
        End If
      Else
        PreviousItem = CType(colCats.Item(iCurrentItemIndex), cCat)
      End If
    Catch ex As Exception
      ' Any failed lookup reverses the decrement, leaving the cursor where it was before the call.
      iCurrentItemIndex += 1
      PreviousItem = Nothing
    End Try
  End Function
  Public Function LastItem() As cCat
    Try
      ' The cursor moves onto the last entry, also when it is past Count after a deletion; with no
      ' entries the lookup throws and Nothing is returned.
      If iCurrentItemIndex <> colCats.Count Then
        iCurrentItemIndex = colCats.Count
      End If
      LastItem = CType(colCats.Item(iCurrentItemIndex), cCat)
    Catch ex As Exception
      LastItem = Nothing
    End Try
  End Function
  ''' <summary>
  ''' The cursor is set to 1 even when the collection is empty. After this call, NextItem returns
  ''' the second entry.
  ''' </summary>
  Public Function FirstItem() As cCat
    Try
      iCurrentItemIndex = 1
      If colCats.Count > 0 Then
        FirstItem = CType(colCats.Item(iCurrentItemIndex), cCat)
      Else
        FirstItem = Nothing
      End If
    Catch ex As Exception
      FirstItem = Nothing
    End Try
  End Function
End Class
