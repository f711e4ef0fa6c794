' Shows the key/value pairs a web service returns in a grid, and lets the user delete them one at
' a time. The load button fetches all pairs from /getall and rebuilds the rows. Each row's third
' cell works as a delete button: it posts a deletion marker to /storeavalue and removes the row
' only when the reply confirms it. The remaining handlers keep the first two columns filling the
' grid, sharing saved widths and a resizing flag.
Imports System.Net
Imports System.IO
Imports System.Text
Imports CysaTec.CalmevioExtendedMsgBox
Imports Newtonsoft.Json

Public Class FrmAdmin

    ' The environment variable CYSATEC_SERVICE_HOST, where set, points the window at another host.
    Private ServiceHost As String = If(Environment.GetEnvironmentVariable("CYSATEC_SERVICE_HOST"), "192.168.178.43")
    Private ServicePort As Integer = 8082

    Private DB As SortedDictionary(Of String, String)

    ''' <summary>
    ''' Set only at the end of Load, so the layout handlers do nothing until the starting widths
    ''' have been saved.
    ''' </summary>
    Private LoadCompleted As Boolean = False

    ''' <summary>
    ''' Snapshot taken by SaveGridDimensions: ColumnsStartSize is the sum of the first two widths,
    ''' and ColumnOtherWidth is the rest of the grid width.
    ''' </summary>
    Private ColumnKeyWidth As Integer
    Private ColumnValueWidth As Integer
    Private ColumnOtherWidth As Integer
    Private ColumnsStartSize As Integer

    ''' <summary>
    ''' While true, ColumnWidthChanged leaves widths alone, so changes made by the resize code are
    ''' not handled as user drags.
    ''' </summary>
    Private FormResizing As Boolean = False

    Private Sub lblAbout_Click(sender As Object, e As EventArgs) Handles lblAbout.Click
        Dim frm As New AboutBox
        frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Cells are filled by index (key, value, delete label), so the grid needs these three columns
    ''' in this order.
    ''' </summary>
    Private Sub AddRow(Key As String, Value As String)
        Dim newRow As New DataGridViewRow
        newRow.CreateCells(GridDB)
        newRow.Cells(0).Value = Key
        newRow.Cells(1).Value = Value
        newRow.Cells(2).Value = "Löschen"
        GridDB.Rows.Add(newRow)
    End Sub

    Private Sub FrmAdmin_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LblServiceAddress.Text = ServiceHost & ":" & ServicePort
        ' The designer widths become the base for the first resize.
        SaveGridDimensions()
        LoadCompleted = True
    End Sub

    Private Sub CmdLoad_Click(sender As Object, e As EventArgs) Handles CmdLoad.Click
        Dim jsonData As String = ""
        ' Rows are cleared before the request, so a failed load leaves the grid empty.
        GridDB.Rows.Clear()
        Dim client As New WebClient
        client.Encoding = Encoding.UTF8

        ' Get json data from server
        Try
            jsonData = client.DownloadString("http://" & ServiceHost & ":" & ServicePort & "/getall")
        Catch ex As Exception
            MsgBoxEx("Der CalmevioTinyWebDB-Service hat nicht korrkt geantwortet:" & vbCrLf & ex.Message, MsgTypes.Error, Nothing, ButtonList.OkOnly, DefaultButtons.Button1, SoundTypes.None, Nothing, True)
            Return
        Finally
            client.Dispose()
        End Try

        ' A sorted dictionary makes the rows appear ordered by key.
        Dim Data = JsonConvert.DeserializeObject(Of SortedDictionary(Of String, String))(jsonData)
        For Each Key In Data.Keys
            AddRow(Key, Data(Key))
        Next

    End Sub

    Private Sub GridDB_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles GridDB.CellContentClick
        ' A click on the column's header comes with row index -1.
        If e.ColumnIndex = 2 AndAlso e.RowIndex >= 0 Then
            Dim key As String = GridDB.Rows(e.RowIndex).Cells(0).Value
            Dim value As String = GridDB.Rows(e.RowIndex).Cells(1).Value
            Dim transResult As DialogResult = MsgBoxEx("Datensatz löschen: " & key & "=" & value, MsgTypes.Question, Nothing, ButtonList.OkCancel, DefaultButtons.Button2, SoundTypes.None, Nothing)
            If DialogResult.OK = transResult Then
                Dim transRequest As WebRequest = WebRequest.Create("http://" & ServiceHost & ":" & ServicePort & "/storeavalue")
                transRequest.Method = "POST"
                transRequest.ContentType = "application/x-www-form-urlencoded"
                ' A deletion is a store of the quoted marker as the value. Both parts are
                ' URL-encoded so that keys containing & or = survive the form body.
                Dim transParameters As String = "tag=" & WebUtility.UrlEncode(key) & "&value=" & WebUtility.UrlEncode("""*delete*""")
                Dim byteArray As Byte() = Encoding.UTF8.GetBytes(transParameters)
                ' ContentLength must be set before the request stream is opened.
                transRequest.ContentLength = byteArray.Length
                Dim dataStream As Stream = Nothing
                Dim response As WebResponse = Nothing
                Dim ReaderStream As StreamReader
                Dim answerString As String
                Try
                    dataStream = transRequest.GetRequestStream()
                    dataStream.Write(byteArray, 0, byteArray.Length)
                    dataStream.Close()
                    response = transRequest.GetResponse
                Catch ex As Exception
                    MsgBoxEx("Der CalmevioTinyWebDB-Service hat nicht korrkt geantwortet:" & vbCrLf & ex.Message, MsgTypes.Error, Nothing, ButtonList.OkOnly, DefaultButtons.Button1, SoundTypes.None, Nothing, True)
                    ' Each close has its own Try because either object may still be Nothing,
                    ' depending on where the failure happened.
                    Try
                        dataStream.Close()
                    Catch
                    End Try
                    Try
                        response.Close()
                    Catch
                    End Try

                    Return
                End Try

                dataStream = response.GetResponseStream()
                ReaderStream = New StreamReader(dataStream)
                answerString = ReaderStream.ReadToEnd()
                ReaderStream.Close()
                dataStream.Close()
                response.Close()

                ' Only a reply starting with ["DELETED" counts as success. Otherwise the raw reply
                ' is shown and the row stays.
                If Not answerString.StartsWith("[""DELETED""") Then
                    MsgBoxEx("Fehler beim Löschen. Response ist:" & vbCrLf & answerString, MsgTypes.Error, Nothing, ButtonList.OkOnly, DefaultButtons.Button1, SoundTypes.None, Nothing)
                Else
                    GridDB.Rows.RemoveAt(e.RowIndex)
                End If
            End If
        End If
    End Sub

    Private Sub GridDB_SelectionChanged(sender As Object, e As EventArgs) Handles GridDB.SelectionChanged
        ' Clearing on every change keeps any row from staying highlighted.
        GridDB.ClearSelection()
    End Sub

    ''' <summary>
    ''' Resize scales from these values, so they must be refreshed whenever the widths are settled.
    ''' </summary>
    Private Sub SaveGridDimensions()
        ColumnKeyWidth = GridDB.Columns(0).Width
        ColumnValueWidth = GridDB.Columns(1).Width
        ColumnsStartSize = ColumnKeyWidth + ColumnValueWidth
        ColumnOtherWidth = GridDB.Width - ColumnKeyWidth - ColumnValueWidth
    End Sub

    Private Sub FrmAdmin_ResizeBegin(sender As Object, e As EventArgs) Handles Me.ResizeBegin
        SaveGridDimensions()
        FormResizing = True
    End Sub

    Private Sub FrmAdmin_ResizeEnd(sender As Object, e As EventArgs) Handles Me.ResizeEnd
        ' Saving again here makes the next resize scale from the widths now shown.
        SaveGridDimensions()
        FormResizing = False
    End Sub

    Private Sub FrmAdmin_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        If LoadCompleted Then
            ' The space beyond the first two columns stays fixed, and they share the rest in their
            ' saved ratio. Example: grid 477, columns 198+198, so other = 81. At grid 577 the base
            ' is 496 and each column becomes 248.
            ' A resize without ResizeBegin (maximize, restore) counts as a whole resize of its own.
            Dim singleResize As Boolean = Not FormResizing
            ' Set before assigning widths, so these assignments do not trigger the drag adjustment
            ' in ColumnWidthChanged.
            FormResizing = True
            Dim calculationBase As Single = GridDB.Width - ColumnOtherWidth
            GridDB.Columns(0).Width = CInt(calculationBase / ColumnsStartSize * ColumnKeyWidth)
            GridDB.Columns(1).Width = CInt(calculationBase / ColumnsStartSize * ColumnValueWidth)
            ' ResizeEnd saves the new widths and clears the flag.
            If singleResize Then FrmAdmin_ResizeEnd(sender, e)
        End If
    End Sub

    Private Sub GridDB_ColumnWidthChanged(sender As Object, e As DataGridViewColumnEventArgs) Handles GridDB.ColumnWidthChanged
        If LoadCompleted AndAlso Not FormResizing Then
            ' On a user drag, the key column is capped so the value column keeps its minimum
            ' width. The value column then takes the remainder, keeping the pair's total at
            ' ColumnsStartSize. Example: total 396, minimum 50: dragging the key column to 380
            ' caps it at 346, leaving 50.
            If GridDB.Columns(0).Width > ColumnsStartSize - GridDB.Columns(1).MinimumWidth Then
                GridDB.Columns(0).Width = ColumnsStartSize - GridDB.Columns(1).MinimumWidth
            End If
            GridDB.Columns(1).Width = ColumnsStartSize - GridDB.Columns(0).Width
        End If
    End Sub

End Class
