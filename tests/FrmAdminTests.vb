Imports System.Reflection

' Drives FrmAdmin as the program shows it, against the service stand-in on 127.0.0.1:8082.
Public Class FrmAdminTests
    Implements IDisposable

    Private ReadOnly Frm As FrmAdmin
    ''' <summary>
    ''' A Windows Forms timer ticks on the UI thread's message loop, which a modal dialog keeps
    ''' pumping, so AnswerBoxes runs while a box blocks the test.
    ''' </summary>
    Private ReadOnly Answering As New Timer With {.Interval = 50}
    ''' <summary>
    ''' Modal boxes in the order they opened; a confirmed delete that fails adds two, so the second
    ''' attempt's error box is Boxes(3).
    ''' </summary>
    Private ReadOnly Boxes As New List(Of Form)
    ''' <summary>
    ''' Caption of the button pressed in each new box; a test sets it before opening one, e.g.
    ''' Cancel.
    ''' </summary>
    Private Answer As String = "OK"

    Public Sub New()
        Environment.SetEnvironmentVariable("CYSATEC_SERVICE_HOST", "127.0.0.1")
        Frm = New FrmAdmin
        Frm.Show()
        AddHandler Answering.Tick, AddressOf AnswerBoxes
        Answering.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Answering.Dispose()
        Frm.Dispose()
    End Sub

    ' Presses the button captioned Answer in each modal box that opens; a box that the button
    ' leaves open is closed on the next tick, so its dialog returns instead of hanging the test.
    Private Sub AnswerBoxes(sender As Object, e As EventArgs)
        ' The modal forms are copied into an array first, because closing or clicking one changes
        ' Application.OpenForms during the loop.
        For Each Box In Application.OpenForms.Cast(Of Form).Where(Function(F) F.Modal).ToArray()
            If Boxes.Contains(Box) Then
                Box.Close()
            Else
                Boxes.Add(Box)
                Box.Controls.OfType(Of Button).First(Function(B) B.Text = Answer).PerformClick()
            End If
        Next
    End Sub

    ' What a box that MessageBox showed under Mono holds, e.g. its "msgbox_text".
    Private Shared Function Field(Box As Form, Name As String) As Object
        ' Reads a nonpublic instance field by name; the tests use msgbox_text and msgbox_default.
        Return Box.GetType().GetField(Name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Box)
    End Function

    ' Raises a control's event as the user's click does.
    Private Shared Sub Raise(Target As Control, Method As String, Args As EventArgs)
        ' Looks up the nonpublic method whose only parameter is the arguments' runtime type and
        ' invokes it, so the control's handlers run.
        Target.GetType().GetMethod(Method, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {Args.GetType()}, Nothing).Invoke(Target, {Args})
    End Sub

    Private Sub ClickDelete(Row As Integer)
        ' Column 2 holds each row's delete button, captioned Löschen.
        Raise(Frm.GridDB, "OnCellContentClick", New DataGridViewCellEventArgs(2, Row))
    End Sub

    Private Function Rows() As String()
        ' One string per row, key=value|button text, e.g. a=eins|Löschen.
        Return Frm.GridDB.Rows.Cast(Of DataGridViewRow).Select(Function(R) $"{R.Cells(0).Value}={R.Cells(1).Value}|{R.Cells(2).Value}").ToArray()
    End Function

    Private Function Widths() As Integer()
        Return {Frm.GridDB.Columns(0).Width, Frm.GridDB.Columns(1).Width}
    End Function

    <Fact>
    Public Sub Start_ShowsTheServiceAddressInUse()
        Assert.Equal("127.0.0.1:8082", Frm.LblServiceAddress.Text)
        Environment.SetEnvironmentVariable("CYSATEC_SERVICE_HOST", Nothing)
        Using Unset As New FrmAdmin
            Unset.Show()
            ' With the variable cleared, a new form falls back to another host on the same port.
            Assert.Equal("192.168.178.43:8082", Unset.LblServiceAddress.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Load_ListsEntriesInKeyOrder_AndEmptiesTheGridWhenTheServiceIsDown()
        Using Service As New TinyWebDB.Service
            Service.Data("b") = "2"
            Service.Data("c") = """drei"""
            Service.Data("a") = "eins"
            Frm.CmdLoad.PerformClick()
        End Using
        Assert.Equal({"a=eins|Löschen", "b=2|Löschen", "c=""drei""|Löschen"}, Rows())
        Assert.Empty(Boxes)

        Frm.CmdLoad.PerformClick()
        Assert.Empty(Rows())
        Assert.StartsWith("Der CalmevioTinyWebDB-Service hat nicht korrkt geantwortet:", Field(Boxes.Single(), "msgbox_text"))
    End Sub

    <Fact>
    Public Sub Delete_OkRemovesTheRowAndTheTag()
        Using Service As New TinyWebDB.Service
            Service.Data("a") = "1"
            Service.Data("b") = "2"
            Frm.CmdLoad.PerformClick()
            ' A click on the column's header: .NET raises CellContentClick with row -1 (Mono does not).
            Frm.GetType().GetMethod("GridDB_CellContentClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Frm, {Frm.GridDB, New DataGridViewCellEventArgs(2, -1)})
            ' The header click before it opened no box, since only one box, the confirmation for
            ' row 0, is found.
            ClickDelete(0)
            Assert.Equal("Datensatz löschen: a=1", Field(Boxes.Single(), "msgbox_text"))
            Assert.Equal({"b=2|Löschen"}, Rows())
            Assert.Equal({"b"}, Service.Data.Keys.ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub Delete_CancelIsTheDefaultAndSendsNothing()
        Answer = "Cancel"
        Using Service As New TinyWebDB.Service
            Service.Data("a") = "1"
            Frm.CmdLoad.PerformClick()
            ClickDelete(0)
            Assert.Equal(MessageBoxDefaultButton.Button2, Field(Boxes.Single(), "msgbox_default"))
            Assert.Equal({"a=1|Löschen"}, Rows())
            Assert.Equal({"a"}, Service.Data.Keys.ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub Delete_KeepsTheRowAndShowsTheError_WhenTheReplyIsNotDeletedOrNoneComes()
        Using Service As New TinyWebDB.Service
            Service.Data("a") = "1"
            Frm.CmdLoad.PerformClick()
            ' Removed behind the form's back, so the delete request gets NOT FOUND instead of
            ' DELETED.
            Service.Data.Remove("a")
            ClickDelete(0)
        End Using
        Assert.Equal("Fehler beim Löschen. Response ist:" & vbCrLf & "[""NOT FOUND"",""a""]", Field(Boxes(1), "msgbox_text"))

        ClickDelete(0)
        Assert.StartsWith("Der CalmevioTinyWebDB-Service hat nicht korrkt geantwortet:", Field(Boxes(3), "msgbox_text"))
        Assert.Equal({"a=1|Löschen"}, Rows())
    End Sub

    <Fact>
    Public Sub About_OpensTheAboutBox_AndItsOkClosesIt()
        Raise(Frm.lblAbout, "OnClick", EventArgs.Empty)
        ' The box's OK button closed it with DialogResult OK.
        Assert.Equal(DialogResult.OK, Assert.IsType(Of AboutBox)(Boxes.Single()).DialogResult)
    End Sub

    <Fact>
    Public Sub Resize_KeepsTheSpaceBeyondTheColumns_AndALaterDragWorksFromTheNewWidths()
        ' FrmAdmin_Resize's example: columns 198 + 198 and a grid 100 wider give 248 + 248.
        Frm.Width += 100
        Assert.Equal({248, 248}, Widths())
        Frm.GridDB.Columns(0).Width = 480
        ' The drag works from 248 + 248 = 496: column 0 is capped at 496 - 50 = 446, leaving 50
        ' for column 1.
        Assert.Equal({446, 50}, Widths())
    End Sub

    <Fact>
    Public Sub ColumnDrag_CapsTheKeyColumn_SoBothKeepTheirTotal()
        ' GridDB_ColumnWidthChanged's example: 198 + 198, column 0 dragged to 380 gives 346 + 50.
        Frm.GridDB.Columns(0).Width = 380
        Assert.Equal({346, 50}, Widths())
    End Sub

End Class
