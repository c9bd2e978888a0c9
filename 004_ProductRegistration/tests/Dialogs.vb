Imports System.Threading

''' <summary>
''' Runs code that opens dialogs on a thread of its own, and answers each dialog as it opens
''' </summary>
Public Class Dialogs
    ''' <summary>The caption and, for a message box, the text of each dialog, in the order they opened</summary>
    Public ReadOnly Property Seen As New List(Of String)

    ''' <summary>
    ''' Runs the code; each modal form it opens is passed to answer, if given, and then closed
    ''' </summary>
    Public Shared Function Run(ByVal code As Action, Optional ByVal answer As Action(Of Form) = Nothing) As Dialogs
        ' Forms left by earlier tests are finalized now, not while this code makes its own
        GC.Collect()
        GC.WaitForPendingFinalizers()
        Dim oDialogs As New Dialogs
        Dim oError As Exception = Nothing
        Dim oThread As New Thread(Sub()
                                      Dim oAnswered As New List(Of Form)
                                      Using oTimer As New Windows.Forms.Timer With {.Interval = 100}
                                          AddHandler oTimer.Tick, Sub()
                                                                      For Each oForm As Form In Application.OpenForms.Cast(Of Form).ToList
                                                                          If oForm.Modal AndAlso oForm.Visible AndAlso Not oAnswered.Contains(oForm) Then
                                                                              oAnswered.Add(oForm)
                                                                              Dim fText = oForm.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                                                              oDialogs.Seen.Add(oForm.Text & If(fText Is Nothing, "", ": " & CStr(fText.GetValue(oForm))))
                                                                              If answer IsNot Nothing Then answer(oForm)
                                                                              If oForm.Visible Then oForm.Close()
                                                                          End If
                                                                      Next
                                                                  End Sub
                                          oTimer.Start()
                                          Try
                                              code()
                                          Catch ex As Exception
                                              oError = ex
                                          End Try
                                      End Using
                                  End Sub)
        oThread.SetApartmentState(ApartmentState.STA)
        oThread.Start()
        oThread.Join()
        If oError IsNot Nothing Then Throw New Exception(oError.Message, oError)
        Return oDialogs
    End Function
End Class
