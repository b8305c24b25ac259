' Lists saved board folders in the board list and, when the current board is among them, selects
' and loads it. Retrieve_Saved_Boards reads the data path from frmMain, stores it in
' strDataFolder, resets the board count and the current-board index, then walks the subfolders and
' keeps those whose names do not start with a digit. The exit button disposes the form.
Option Strict Off
Option Explicit On

Imports System.IO
Imports LibErrorLoggerNet2.LibErrorLogToDiskNet2
Imports System
Imports System.IO.Compression


Partial Public Class frmSavedData
   Inherits System.Windows.Forms.Form

#Region "Buttons common to All Tabs"

   Private Sub btExit_Click(sender As Object, e As EventArgs) Handles btExit.Click

      Me.Dispose()

   End Sub

   Private Sub btRetrieveBoards_Click(sender As Object, e As EventArgs)

      Retrieve_Saved_Boards()

   End Sub

   Public Sub Retrieve_Saved_Boards()

      Dim sDir As String
      Dim sThisBoardName As String
      Dim sDirFirstChar As String
      Dim iLastIndex As Integer
      Dim iLenToTake As Integer
      Dim iIndex As Integer
      Dim iNumDirs As Integer

      'show boards
      Try


         ' A one-based list position of the current board, with 0 meaning not found; it is reset
         ' so that a match from an earlier call is not reused.
         i32IndexNowBoard = 0

         ListBox_Boards.Items.Clear()

         iNumSavedBoards = 0

         sDir = frmMain.strPathBoardData
         strDataFolder = sDir

         If Directory.Exists(sDir) = False Then
            'no data
            Dim strMessage As String = ""
            strMessage = frmMain.MsgRetrieve("frmSavedData.NoBoards", "No Boards data recorded !")
            MsgBox(strMessage)
            Exit Try
         End If

         Dim sDirectories() As String = Directory.GetDirectories(sDir)
         ' GetUpperBound gives the last index, so the loop runs up to it inclusive; no subfolders
         ' gives -1, the loop is skipped and the no-boards message follows.
         iNumDirs = sDirectories.GetUpperBound(0)

         For iIndex = 0 To iNumDirs

            'strip off the \ before directory name
            sThisBoardName = sDirectories(iIndex)

            ' LastIndexOf returns -1 when there is no directory separator. The +1 then gives 0 and
            ' the name is kept whole.
            iLastIndex = sThisBoardName.LastIndexOf(Path.DirectorySeparatorChar)
            iLastIndex = iLastIndex + 1

            iLenToTake = sThisBoardName.Length - iLastIndex

            If iLastIndex > 0 Then
               sThisBoardName = sThisBoardName.Substring(iLastIndex, iLenToTake)
            End If

            sDirFirstChar = sThisBoardName.Substring(0, 1)

            If (IsNumeric(sDirFirstChar) = False) Then

               ListBox_Boards.Items.Add(sThisBoardName)

               iNumSavedBoards = iNumSavedBoards + 1

               If frmMain.strBoardDirName = sThisBoardName Then
                  ' Count after Add is one-based: if the match is added third, this stores 3, and
                  ' index 2 is selected below.
                  i32IndexNowBoard = ListBox_Boards.Items.Count
               End If

            End If

         Next

         If iNumSavedBoards = 0 Then

            'no data
            Dim strMessage As String = ""
            strMessage = frmMain.MsgRetrieve("frmSavedData.NoBoards", "No Boards data recorded !")
            MsgBox(strMessage)

            Exit Try
         End If

         If i32IndexNowBoard > 0 Then

            iSelectedBoard = i32IndexNowBoard - 1
            ListBox_Boards.SelectedIndex = iSelectedBoard
            Load_Board(iSelectedBoard)

         End If

      Catch ex As Exception
         ' Errors are only logged, so the list keeps whatever was added before the failure.
         Log(ex.Message + "- Retrieve_Saved_Boards - ", True, "")
      End Try


   End Sub

#End Region

End Class
