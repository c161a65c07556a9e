Imports System.Drawing
Imports System.Windows.Forms
Imports TALMEBEX.Infrastructure.Control
Imports TALMEBEX.Infrastructure.Layout
Imports TALMEBEX.Infrastructure.Library.UI

''' <summary>
''' The screen behaviour the views rest on, through the navigator base form: rights on the
''' navigator, browse and edit mode, the focus sink, and the modal popup workspace.
''' </summary>
Public Class InfrastructureUITests

    Public Class Owner
        Public Property Name As String
    End Class

    ''' <summary>
    ''' A screen as the views build it: a bound text box, a navigator over the records, and
    ''' SetSecurity filling the rights before calling the base.
    ''' </summary>
    Public Class OwnerScreen
        Inherits BaseClass_Navigator_Form

        ''' <summary>
        ''' The text box and the navigator share this source, so moving the navigator changes the
        ''' record the box shows and edits.
        ''' </summary>
        Public ReadOnly Records As New BindingSource()
        Public ReadOnly txtName As New TextBox()
        ''' <summary>
        ''' Three flags read by SetSecurity in the order add, edit, delete.
        ''' </summary>
        Public Rights As Boolean()

        Public Sub New(ByVal rights As Boolean(), ByVal names As String())
            ' TopLevel is False so the form can be added as a child control of a panel, as Host
            ' does.
            Me.TopLevel = False
            Me.Rights = rights
            Me.txtName.Location = New Point(100, 100)
            Me.Controls.Add(Me.txtName)
            ' Each name becomes one Owner, so two names give Records.Count 2, the count the tests
            ' check before and after Add and Delete.
            Me.Records.DataSource = names.Select(Function(n) New Owner With {.Name = n}).ToList()
            ' FocusSinkWritesTheEditedValueBack relies on this binding leaving the record
            ' unchanged while only the text changes, and writing it back once focus moves away.
            Me.txtName.DataBindings.Add(New WicBinding("Text", Me.Records, "Name", True))
            Me.NavigatorControl.DisplayMember = "Name"
            Me.NavigatorControl.BindingSource = Me.Records
            ' Add must produce a record named "new", which the tests read back through the bound
            ' box.
            AddHandler Me.Records.AddingNew, Sub(s, e) e.NewObject = New Owner With {.Name = "new"}
        End Sub

        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            ' The screen opens in browse mode, with the bound box read-only before the base form
            ' loads.
            MakeReadOnly(True)
            MyBase.OnLoad(e)
        End Sub

        ''' <summary>
        ''' As the views do: the rights belong to the unit in ViewName, which the host sets right
        ''' after showing the screen; any other unit has no rights.
        ''' </summary>
        Protected Overrides Sub SetSecurity()
            ' Until the host has set ViewName to this unit, all three rights stay False whatever
            ' Rights holds.
            Dim known As Boolean = (ViewName = "Owner Information")
            _canAdd = known AndAlso Rights(0)
            _canEdit = known AndAlso Rights(1)
            _canDelete = known AndAlso Rights(2)
            ' The base is called after the flags are filled, so it sees these values rather than
            ' its defaults.
            MyBase.SetSecurity()
        End Sub

        Public Sub FocusSink()
            ' txtFocus is the base form's focus sink. Moving focus there lets the edited box
            ' validate, which the test shows writes its text to the record.
            Me.txtFocus.Focus()
        End Sub
    End Class

    Private Shared Sub Pump()
        ' Repeated DoEvents passes let the queued show, layout, binding and click messages be
        ' handled before the asserts read state.
        For i As Integer = 1 To 20
            Application.DoEvents()
        Next
    End Sub

    ''' <summary>
    ''' Hosts the screen as the main workspace does, in a panel of a shown form.
    ''' </summary>
    Private Shared Function Host(ByVal screen As OwnerScreen) As Form
        Dim shell As New Form()
        shell.Size = New Size(900, 600)
        Dim panel As New Panel()
        panel.Dock = DockStyle.Fill
        shell.Controls.Add(panel)
        ' The shell is shown before the screen is added, and ViewName is set only after the screen
        ' is shown, the same order the main workspace uses.
        shell.Show()
        panel.Controls.Add(screen)
        screen.Show()
        screen.ViewName = "Owner Information"
        Pump()
        Return shell
    End Function

    Private Shared Function Button(ByVal screen As OwnerScreen, ByVal text As String) As ToolStripItem
        ' Finds the navigator's tool strip item by its caption. First throws if no item has that
        ' text.
        Return screen.NavigatorControl.baseNavigator.Items.Cast(Of ToolStripItem)().First(Function(i) i.Text = text)
    End Function

    <Fact>
    Public Sub NavigatorAddsEditsAndDeletesOnlyWithTheRights()
        ' With no rights, all three buttons are disabled and clicking them changes nothing: the
        ' box stays read-only and the count stays 2.
        Dim denied As New OwnerScreen({False, False, False}, {"Ann", "Bob"})
        Using Host(denied)
            Assert.False(Button(denied, "Add").Enabled)
            Assert.False(Button(denied, "Edit").Enabled)
            Assert.False(Button(denied, "Delete").Enabled)
            Button(denied, "Edit").PerformClick()
            Button(denied, "Add").PerformClick()
            Button(denied, "Delete").PerformClick()
            Assert.True(denied.txtName.ReadOnly)
            Assert.Equal(2, denied.Records.Count)
        End Using

        Dim allowed As New OwnerScreen({True, True, True}, {"Ann", "Bob"})
        Using Host(allowed)
            Assert.True(allowed.txtName.ReadOnly)
            ' Edit unlocks the box. Add then appends a third record, "new", in adding mode. Delete
            ' removes it, so the count goes from 3 back to 2 and the screen returns to browse
            ' mode.
            Button(allowed, "Edit").PerformClick()
            Assert.False(allowed.txtName.ReadOnly)
            Assert.True(allowed.NavigatorControl.CurrentlyEditing)

            Button(allowed, "Add").PerformClick()
            Assert.Equal(3, allowed.Records.Count)
            Assert.Equal("new", allowed.txtName.Text)
            Assert.True(allowed.NavigatorControl.CurrentlyAdding)
            Assert.False(allowed.txtName.ReadOnly)

            Button(allowed, "Delete").PerformClick()
            Assert.Equal(2, allowed.Records.Count)
            Assert.False(allowed.NavigatorControl.CurrentlyAdding)
            Assert.True(allowed.txtName.ReadOnly)
        End Using
    End Sub

    <Fact>
    Public Sub MovingEndsTheEditAndALockedNavigatorNeitherMovesNorAdds()
        Dim screen As New OwnerScreen({True, True, True}, {"Ann", "Bob"})
        Using Host(screen)
            Button(screen, "Edit").PerformClick()
            Assert.False(screen.txtName.ReadOnly)
            ' Moving from record 0 to 1 moves the combo with it and ends the edit, so the box is
            ' read-only again.
            Button(screen, ">").PerformClick()
            Assert.Equal(1, screen.Records.Position)
            Assert.Equal(1, screen.NavigatorControl.cboNavigator.SelectedIndex)
            Assert.True(screen.txtName.ReadOnly)
            Assert.False(screen.NavigatorControl.CurrentlyEditing)

            ' With navigation off, both "<" and Add are ignored: the position stays 1 and the
            ' count stays 2.
            screen.NavigatorControl.EnableNavigation = False
            Button(screen, "<").PerformClick()
            Button(screen, "Add").PerformClick()
            Assert.Equal(1, screen.Records.Position)
            Assert.Equal(2, screen.Records.Count)
        End Using
    End Sub

    <Fact>
    Public Sub FocusSinkWritesTheEditedValueBack()
        Dim screen As New OwnerScreen({True, True, True}, {"Ann", "Bob"})
        Using Host(screen)
            Button(screen, "Edit").PerformClick()
            screen.txtName.Focus()
            ' Changing the text alone leaves the record at "Ann". The write-back happens only when
            ' focus reaches the sink.
            screen.txtName.Text = "Anna"
            Assert.Equal("Ann", DirectCast(screen.Records.Current, Owner).Name)
            screen.FocusSink()
            Assert.Equal("Anna", DirectCast(screen.Records.Current, Owner).Name)
        End Using
    End Sub

    Public Class Payment
        Public Property PaidDt As Nullable(Of Date)
        Public Property PaidAmt As Nullable(Of Decimal)
    End Class

    ''' <summary>
    ''' A screen laid out and bound as the views do: labels of the designers' 13 px height (a
    ''' caption aligned right, too narrow for its text in Mono's font), a nullable date shown in
    ''' "MM/dd/yyyy" and a nullable amount edited in "$#,##0.#0".
    ''' </summary>
    Public Class PaymentScreen
        Inherits BaseClass_Form

        Public ReadOnly Records As New BindingSource()
        Public ReadOnly lblPaidAmt As New Label()
        Public ReadOnly lblPaidDtData As New Label()
        Public ReadOnly txtPaidAmt As New TextBox()

        Public Sub New(ByVal payment As Payment)
            Me.TopLevel = False
            Me.lblPaidAmt.Location = New Point(20, 40)
            ' At x 20 with width 60, the caption's right edge is 80, the value the test expects to
            ' be kept.
            Me.lblPaidAmt.Size = New Size(60, 13)
            Me.lblPaidAmt.Text = "Paid Amount:"
            Me.lblPaidAmt.TextAlign = ContentAlignment.TopRight
            Me.lblPaidDtData.Location = New Point(100, 20)
            Me.lblPaidDtData.Size = New Size(76, 13)
            Me.txtPaidAmt.Location = New Point(100, 40)
            Me.Controls.AddRange(New Control() {Me.lblPaidAmt, Me.lblPaidDtData, Me.txtPaidAmt})
            Me.Records.DataSource = New List(Of Payment) From {payment}
            ' The update mode is Never because the label is display only. "MM/dd/yyyy" pads the
            ' month and day to two digits.
            Me.lblPaidDtData.DataBindings.Add(New WicBinding("Text", Me.Records, "PaidDt", True, DataSourceUpdateMode.Never, Nothing, "MM/dd/yyyy"))
            ' The "$#,##0.#0" format shows 1234.5 as "$1,234.50": the thousands separator is
            ' added, and the final 0 forces a second decimal digit. The update mode is
            ' OnValidation, so edits are written back when the binding validates or WriteValue is
            ' called.
            Me.txtPaidAmt.DataBindings.Add(New WicBinding("Text", Me.Records, "PaidAmt", True, DataSourceUpdateMode.OnValidation, Nothing, "$#,##0.#0"))
        End Sub
    End Class

    <Fact>
    Public Sub FormatsAreAppliedToNullableValuesAndLabelsShowTheirText()
        Dim payment As New Payment With {.PaidDt = New Date(2026, 12, 4), .PaidAmt = 1234.5D}
        Dim screen As New PaymentScreen(payment)
        Using shell As New Form()
            shell.Show()
            shell.Controls.Add(screen)
            screen.Show()
            Pump()
            Assert.Equal("12/04/2026", screen.lblPaidDtData.Text)
            Assert.Equal("$1,234.50", screen.txtPaidAmt.Text)
            ' The amount as shown is written back as the amount.
            screen.txtPaidAmt.Text = "$2,000.25"
            ' The test expects "$2,000.25", with its sign and separator, to be parsed back to
            ' 2000.25.
            screen.txtPaidAmt.DataBindings(0).WriteValue()
            Assert.Equal(2000.25D, payment.PaidAmt)

            ' The labels draw their text, and the caption keeps its right edge.
            For Each label As Label In {screen.lblPaidAmt, screen.lblPaidDtData}
                ' Each label is drawn into a bitmap of its own size. Pixel index i maps to x = i
                ' Mod width and y = i \ width; for a width of 60, i = 125 is the point (5, 2). At
                ' least one pixel darker than brightness 0.5 shows the text was drawn.
                Using image As New Bitmap(label.Width, label.Height)
                    label.DrawToBitmap(image, New Rectangle(Point.Empty, label.Size))
                    Assert.Contains(Enumerable.Range(0, image.Width * image.Height), Function(i) image.GetPixel(i Mod image.Width, i \ image.Width).GetBrightness() < 0.5)
                End Using
            Next
            ' The right edge stays at 80 while the width reaches the preferred width, so any
            ' widening of the caption happens to the left.
            Assert.Equal(80, screen.lblPaidAmt.Right)
            Assert.True(screen.lblPaidAmt.Width >= screen.lblPaidAmt.PreferredWidth)
        End Using
    End Sub

    <Fact>
    Public Sub AnEmptyDateBoxTakesTheDayClickedInItsCalendarTodayIncluded()
        ' PaidDt starts as Nothing, so the picker opens empty.
        Dim payment As New Payment()
        Dim picker As New WICDateTimePicker()
        picker.DataBindings.Add(New WicBinding("NullableValue", New List(Of Payment) From {payment}, "PaidDt", True, DataSourceUpdateMode.Never))
        Using window As New Form()
            window.Controls.Add(picker)
            window.Show()
            picker.Focus()
            Pump()
            ' F4 opens the calendar, on today; today's day is clicked.
            Dim raise = Sub(target As Control, name As String, e As EventArgs) target.GetType().GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {e.GetType()}, Nothing).Invoke(target, New Object() {e})
            raise(picker, "OnKeyDown", New KeyEventArgs(Keys.F4))
            ' The drop-down calendar is read from DateTimePicker's non-public field
            ' "month_calendar". If that field is absent, GetField returns Nothing and the call
            ' throws.
            Dim calendar = DirectCast(GetType(DateTimePicker).GetField("month_calendar", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(picker), MonthCalendar)
            ' Scans every pixel row by row and takes the first point whose hit test lands on
            ' today's date cell. First throws if today's cell is not visible.
            Dim today As Point = (From y In Enumerable.Range(0, calendar.Height) From x In Enumerable.Range(0, calendar.Width)
                                  Let hit = calendar.HitTest(x, y) Where hit.HitArea = MonthCalendar.HitArea.Date AndAlso hit.Time.Date = Date.Today
                                  Select New Point(x, y)).First()
            ' A press and a release at that point form the click. The test expects the click to
            ' close the calendar and set both the picker and the record to today.
            raise(calendar, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, today.X, today.Y, 0))
            raise(calendar, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, today.X, today.Y, 0))
            Assert.False(calendar.Visible)
            Assert.Equal(New Nullable(Of Date)(Date.Today), picker.NullableValue)
            Assert.Equal(New Nullable(Of Date)(Date.Today), payment.PaidDt)
        End Using
    End Sub

    <Fact>
    Public Sub PopupStaysOpenWhileItCannotCloseAndClosesWithItsView()
        ' Show on this workspace does not return until the popup's window closes. The timer is
        ' what acts while that window is open.
        Dim workspace As New WindowWorkspace()
        Dim popup As New Form()
        popup.TopLevel = False
        popup.ClientSize = New Size(300, 200)
        Dim stillOpen As Boolean
        Dim timer As New Timer()
        timer.Interval = 100
        AddHandler timer.Tick, Sub()
                                   ' The timer is stopped first, so the handler runs once. The
                                   ' handler refuses closing, tries to close the host window, and
                                   ' records whether it is still visible. It then closes the popup
                                   ' itself, which the test expects to close the window and
                                   ' dispose the popup.
                                   timer.Stop()
                                   workspace.CanClose = False
                                   popup.ParentForm.Close()
                                   stillOpen = popup.ParentForm IsNot Nothing AndAlso popup.ParentForm.Visible
                                   popup.Close()
                               End Sub
        timer.Start()
        ' Show returns only after the handler has run and the window has gone, so the asserts
        ' below read the final state.
        workspace.Show(popup, New DialogSmartPartInfo With {.Title = "CMP Details"})
        Assert.True(stillOpen)
        Assert.True(popup.IsDisposed)
    End Sub

End Class
