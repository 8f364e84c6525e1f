Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' The rotation window's scanner key hook: which keys it keeps from the focused control and what it stores;
''' the list view's column sort.
''' </summary>
<Collection("Program")>
Public Class HelperTests

    Public Sub New(Fixture As ProgramFixture)
    End Sub

    ''' <summary>What KeysHook answers (True: the key is kept from the focused control) to each key message.</summary>
    Private Shared Function Typed(Rotation As frmRotation, ParamArray KeyList() As Keys) As Boolean()
        Dim Hook As IMessageFilter = Rotation.KeysHook
        Return KeyList.Select(Function(K) Hook.PreFilterMessage(Message.Create(IntPtr.Zero, &H100, New IntPtr(CInt(K)), IntPtr.Zero))).ToArray()
    End Function

    ''' <summary>
    ''' The key messages the program's message loop hands KeysHook when a scanner types
    ''' "/Z1A2" and Enter (with Shift before each capital), then the same without the slash.
    ''' </summary>
    <Fact>
    Public Sub ScanTypedAsKeysIsKeptOnlyAfterTheSlashZPrefix()
        Dim SavedOn As Boolean = ScannerOnFlag
        Dim SavedTerminator As Integer = ScannerTerminatorInd
        Dim Rotation As New frmRotation
        Try
            ScannerOnFlag = True
            ScannerTerminatorInd = 2
            Dim Buffer = Function() CType(GetType(frmRotation).GetField("ScannerBuffer", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Rotation), String())
            Dim LastFilled = Function() CInt(GetType(frmRotation).GetField("ScannerBufferLastFilled", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Rotation))

            ' Every key of a scan but Shift is kept from the focused control.
            Assert.Equal({True, False, True, True, False, True, True, True}, Typed(Rotation, Keys.OemQuestion, Keys.ShiftKey, Keys.Z, Keys.D1, Keys.ShiftKey, Keys.A, Keys.D2, Keys.Enter))
            Assert.Equal(1, LastFilled())
            Assert.Equal("Z1A2", Buffer()(1))
            ' Without the prefix the keys are the user's typing: they pass and nothing is stored.
            Assert.All(Typed(Rotation, Keys.Z, Keys.D1, Keys.D2, Keys.Enter), Sub(Cancelled) Assert.False(Cancelled))
            Assert.Equal({True, False, False, False}, Typed(Rotation, Keys.OemQuestion, Keys.D3, Keys.D4, Keys.Enter))
            Assert.Equal(1, LastFilled())
        Finally
            ScannerOnFlag = SavedOn
            ScannerTerminatorInd = SavedTerminator
            Rotation.Dispose()
            Rotation.KeysHook.Dispose()
        End Try
    End Sub

    ''' <summary>A click on the second header (1-based, with plus/minus marks) sorts by that column and marks it; the sort init by the first.</summary>
    <Fact>
    Public Sub ListViewSortsByTheClickedColumnAndMarksIt()
        Dim Frm As New Form
        Dim List As New ListView With {.View = View.Details}
        Try
            List.Columns.Add("Name")
            List.Columns.Add("Age")
            For Each Row As String() In {({"Bob", "3"}), ({"Ann", "1"}), ({"Cy", "2"})}
                List.Items.Add(New ListViewItem(Row))
            Next
            Frm.Controls.Add(List)
            Frm.Show()
            Dim Names = Function() List.Items.Cast(Of ListViewItem).Select(Function(I) I.Text).ToArray()
            Dim Headers = Function() List.Columns.Cast(Of ColumnHeader).Select(Function(C) C.Text).ToArray()

            ListViewColumnClick(List, 2, -1, -1, 64)
            Assert.Equal({"Ann", "Cy", "Bob"}, Names())
            Assert.Equal({"Name", "+  Age"}, Headers())
            ListViewColumnClick(List, 2, -1, -1, 64)
            Assert.Equal({"Bob", "Cy", "Ann"}, Names())
            Assert.Equal({"Name", "-  Age"}, Headers())
            ListViewSortInit(List, 0, SortOrder.Ascending, -1, -1, 64)
            Assert.Equal({"Ann", "Bob", "Cy"}, Names())
            Assert.Equal({"+  Name", "Age"}, Headers())
        Finally
            Frm.Dispose()
        End Try
    End Sub
End Class
