' Handles the user-interface events of a vendor operation record: the ACH data choice, the weekly
' opening-hours grid, the business-year dates, the online ordering options and the contractor
' field. When the current record moves or the list changes, events on bsVendorOperations refresh
' ACH state, attach each operation to its parent vendor, validate and apply security. The day
' checkboxes, the 24-hours and same-each-day boxes and the Sunday time pickers drive one another.
' Setting a checkbox in code raises its handler, so FormatControls, UncheckSameEachDay and
' OnEditOrNew depend on those handlers running before they set which pickers are enabled. Most
' handlers act only while _enableValidate is True.
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities

Partial Public Class Operations
    Inherits TALMEBEX.Infrastructure.Layout.BaseClass_Navigator_Form
    Implements IOperations


#Region "ACH"
    ''' <summary>
    ''' Toggling ACH participation first runs CheckAchDataToUse, and only afterwards changes the
    ''' read-only state of the ACH fields, so that second step sees the result of the first.
    ''' </summary>
    Private Sub chkParticipatingInACHTrans_Checkedhanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkParticipatingInACHTrans.CheckedChanged
        CheckAchDataToUse()
        'if the users check to change the value of ACH - make sure the data is READ ONLY
        If _enableValidate Then MakeACHDataReadOnly(False)
    End Sub

    ''' <summary>
    ''' Change Ach Data information based on Ach Data Select option
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub cboACHDataToUse_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboACHDataToUse.SelectedIndexChanged
        ' GetAchInfo reads the ACH data code from CurrentOperation, not from the combo box, so the
        ' new choice takes effect only once it has reached the record.
        GetAchInfo()
        ' While _enableValidate is False, as when values are set in code, the read-only state of
        ' the ACH fields is left alone.
        If _enableValidate Then MakeACHDataReadOnly(False)
    End Sub

    ''' <summary>
    ''' This is a place holder for this event
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub cboACHDataToUse_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboACHDataToUse.SelectionChangeCommitted

    End Sub

    ''' <summary>
    ''' Based on selected ach info for this operation - disable/enable controls 
    ''' and show/hide informqation
    ''' </summary>
    Private Sub GetAchInfo()

        ' Each level of this check guards the next: with no current record, or with a Nothing
        ' code, the ACH controls stay exactly as they are.
        If CurrentOperation IsNot Nothing Then
            If CurrentOperation.ACHDataCd IsNot Nothing Then
                ' The code is trimmed before it is compared, so a padded value such as "C " still
                ' matches. Any code other than the three handled here changes nothing.
                If CurrentOperation.ACHDataCd.Trim = "C" Then
                    ' For "C" and "O", the existing ACH fields are cleared first, then filled from
                    ' the matching source method, then locked, so that no values are left over
                    ' from a different source.
                    ClearAchInfo()
                    OnChainAchInfo()
                    EnableACHInfo(False)
                ElseIf CurrentOperation.ACHDataCd.Trim = "O" Then
                    ClearAchInfo()
                    OnOwnerAchInfo()
                    EnableACHInfo(False)
                ElseIf CurrentOperation.ACHDataCd.Trim = "V" Then
                    ' For "V", the fields are unlocked without being cleared, so values already on
                    ' the record stay available for editing.
                    EnableACHInfo(True)
                End If
            End If
        End If

    End Sub
#End Region

#Region "Checked changed Events"

    ''' <summary>
    ''' All things dependent upon the selected Operation will happen here
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub bsVendorOperations_CurrentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles bsVendorOperations.CurrentChanged
        ' This runs on every change of the current record, so the ACH controls always match the
        ' record being shown.
        GetAchInfo()

        If CurrentVendor IsNot Nothing Then
            ' Any operation in the current vendor's list that has no Parent is given the current
            ' vendor. Operations that already have a Parent keep it.
            For Each itm As cVendorOperations In CurrentVendor.cVendorOperationsList
                If itm.Parent Is Nothing Then
                    itm.Parent = CurrentVendor
                End If
            Next
        End If

        ' Only a new record is validated when it becomes current. Existing records are validated
        ' through ListChanged while they are edited.
        If Not CurrentVendor Is Nothing AndAlso CurrentOperation IsNot Nothing AndAlso CurrentOperation.isNew Then
            ValidateData()
        End If

    End Sub

    Private Sub bsVendorOperations_ListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs) Handles bsVendorOperations.ListChanged
        ' The check needs a presenter, a navigator binding source and _enableValidate. If any is
        ' missing, list changes such as a bulk load raise no validation.
        If (_presenter IsNot Nothing AndAlso MyBase.NavigatorControl.BindingSource IsNot Nothing) And _enableValidate Then
            ' Only added or changed items trigger validation. Deletes, resets and moves do not.
            If e.ListChangedType = System.ComponentModel.ListChangedType.ItemAdded OrElse e.ListChangedType = System.ComponentModel.ListChangedType.ItemChanged Then
                ValidateData()
            End If
        End If

    End Sub

    Private Sub chkSunday_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSunday.CheckedChanged
        If _enableValidate Then
            ' Sunday's times are kept while either Sunday or same-each-day is checked, because
            ' Sunday's pickers are the source that same-each-day copies to the other days. Only
            ' when both are off are Sunday's times cleared and all-days unticked.
            If chkSunday.Checked OrElse chkSameEachDay.Checked Then

            Else
                CurrentOperation.SundayStartTimeDisplay = Nothing
                CurrentOperation.SundayEndTimeDisplay = Nothing

                chkAllDays.Checked = False
            End If

            If chkSunday.Checked Then
                'initialize the time to 12 AM
                If Not CurrentOperation.SundayBeginTime.HasValue Then CurrentOperation.SundayStartTimeDisplay = Today.Date.AddHours(-23.999)
            End If

            ' Without 24 hours, each picker follows its checkbox. With 24 hours, Sunday's times
            ' are also set to Nothing and both pickers are locked.
            If Not chk24Hours.Checked Then
                dtmSundayBT.Enabled = chkSunday.Checked
                dtmSundayET.Enabled = chkSunday.Checked
            Else
                CurrentOperation.SundayStartTimeDisplay = Nothing
                CurrentOperation.SundayEndTimeDisplay = Nothing
                dtmSundayBT.Enabled = False
                dtmSundayET.Enabled = False
            End If
        End If
    End Sub

    Private Sub chkMonday_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMonday.CheckedChanged
        If _enableValidate Then
            ' Checking a day gives it a begin time near 12:00 AM if it has none yet, using the
            ' same minus 23.999 hours offset as Sunday.
            If chkMonday.Checked Then
                'initialize the time to 12 AM
                If Not CurrentOperation.MondayBeginTime.HasValue Then CurrentOperation.MondayStartTimeDisplay = Today.Date.AddHours(-23.999)
            Else
                ' Unchecking a day clears both of its times and unticks all-days, because at least
                ' one day is now closed.
                CurrentOperation.MondayStartTimeDisplay = Nothing
                CurrentOperation.MondayEndTimeDisplay = Nothing

                chkAllDays.Checked = False
            End If

            ' When 24 hours is on, this day's pickers stay disabled even though the day is
            ' checked.
            If Not chk24Hours.Checked Then
                dtmMondayBT.Enabled = chkMonday.Checked
                dtmMondayET.Enabled = chkMonday.Checked

            Else
                dtmMondayBT.Enabled = False
                dtmMondayET.Enabled = False
            End If
        End If
    End Sub

    Private Sub chkTuesday_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTuesday.CheckedChanged
        If _enableValidate Then
            ' Tuesday follows the same rule as Monday: a default begin time when it is checked,
            ' times cleared and all-days unticked when it is unchecked, and pickers locked under
            ' 24 hours.
            If chkTuesday.Checked Then
                'initialize the time to 12 AM
                If Not CurrentOperation.TuesdayBeginTime.HasValue Then CurrentOperation.TuesdayStartTimeDisplay = Today.Date.AddHours(-23.999)

            Else
                CurrentOperation.TuesdayStartTimeDisplay = Nothing
                CurrentOperation.TuesdayEndTimeDisplay = Nothing

                chkAllDays.Checked = False
            End If

            If Not chk24Hours.Checked Then
                dtmTuesdayBT.Enabled = chkTuesday.Checked
                dtmTuesdayET.Enabled = chkTuesday.Checked
            Else
                dtmTuesdayBT.Enabled = False
                dtmTuesdayET.Enabled = False
            End If
        End If
    End Sub

    Private Sub chkWednesday_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkWednesday.CheckedChanged
        If _enableValidate Then
            If chkWednesday.Checked Then
                ' Wednesday through Saturday repeat this pattern, each reading and writing only
                ' its own begin and end properties and its own pickers.
                If Not CurrentOperation.WednesdayBeginTime.HasValue Then CurrentOperation.WednesdayStartTimeDisplay = Today.Date.AddHours(-23.999)
            Else
                CurrentOperation.WednesdayStartTimeDisplay = Nothing
                CurrentOperation.WednesdayEndTimeDisplay = Nothing
                chkAllDays.Checked = False
            End If
            If Not chk24Hours.Checked Then
                dtmWednesdayBT.Enabled = chkWednesday.Checked
                dtmWednesdayET.Enabled = chkWednesday.Checked
            Else
                dtmWednesdayBT.Enabled = False
                dtmWednesdayET.Enabled = False
            End If
        End If
    End Sub

    Private Sub chkThursday_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkThursday.CheckedChanged
        If _enableValidate Then
            If chkThursday.Checked Then
                If Not CurrentOperation.ThursdayBeginTime.HasValue Then CurrentOperation.ThursdayStartTimeDisplay = Today.Date.AddHours(-23.999)
            Else
                CurrentOperation.ThursdayStartTimeDisplay = Nothing
                CurrentOperation.ThursdayEndTimeDisplay = Nothing
                chkAllDays.Checked = False
            End If
            If Not chk24Hours.Checked Then
                dtmThursdayBT.Enabled = chkThursday.Checked
                dtmThursdayET.Enabled = chkThursday.Checked
            Else
                dtmThursdayBT.Enabled = False
                dtmThursdayET.Enabled = False
            End If
        End If
    End Sub

    Private Sub chkFriday_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFriday.CheckedChanged
        If _enableValidate Then
            If chkFriday.Checked Then
                If Not CurrentOperation.FridayBeginTime.HasValue Then CurrentOperation.FridayStartTimeDisplay = Today.Date.AddHours(-23.999)
            Else
                CurrentOperation.FridayStartTimeDisplay = Nothing
                CurrentOperation.FridayEndTimeDisplay = Nothing
                chkAllDays.Checked = False
            End If
            If Not chk24Hours.Checked Then
                dtmFridayBT.Enabled = chkFriday.Checked
                dtmFridayET.Enabled = chkFriday.Checked
            Else
                dtmFridayBT.Enabled = False
                dtmFridayET.Enabled = False
            End If
        End If
    End Sub

    Private Sub chkSaturday_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSaturday.CheckedChanged
        If _enableValidate Then
            If chkSaturday.Checked Then
                If Not CurrentOperation.SaturdayBeginTime.HasValue Then CurrentOperation.SaturdayStartTimeDisplay = Today.Date.AddHours(-23.999)
            Else
                CurrentOperation.SaturdayStartTimeDisplay = Nothing
                CurrentOperation.SaturdayEndTimeDisplay = Nothing
                chkAllDays.Checked = False
            End If
            ' Saturday's pickers follow its checkbox unless 24 hours is checked, in which case
            ' both stay disabled.
            If Not chk24Hours.Checked Then
                dtmSaturdayBT.Enabled = chkSaturday.Checked
                dtmSaturdayET.Enabled = chkSaturday.Checked
            Else
                dtmSaturdayBT.Enabled = False
                dtmSaturdayET.Enabled = False
            End If


        End If
    End Sub

    ''' <summary>
    ''' This event will do a few things
    ''' 1. Format controls if this is checked
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub chkSameEachDay_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSameEachDay.CheckedChanged
        ' Unchecking same-each-day does not restore the earlier per-day settings.
        ' UncheckSameEachDay unticks every day, which clears every day's times through the day
        ' handlers.
        If _enableValidate Then
            If chkSameEachDay.Checked Then
                FormatControls()
            Else
                UncheckSameEachDay()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The end date can be edited only once a start date exists. Removing the start date clears the
    ''' end date both on the record and in the picker.
    ''' </summary>
    Private Sub dtmBusinessYearStart_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtmBusinessYearStart.Validated
        If CurrentOperation IsNot Nothing Then
            If CurrentOperation.BusinessYearStartDt.HasValue Then
                dtmBusinessYearEnd.Enabled = True
            Else
                CurrentOperation.BusinessYearEndDt = Nothing
                dtmBusinessYearEnd.Value = Nothing
                dtmBusinessYearEnd.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each uncheck raises that day's CheckedChanged handler, which clears that day's times and
    ''' unticks all-days. The boxes are then enabled again so they can be edited one by one.
    ''' </summary>
    Private Sub UncheckSameEachDay()
        chkMonday.Checked = False
        chkTuesday.Checked = False
        chkWednesday.Checked = False
        chkThursday.Checked = False
        chkFriday.Checked = False
        chkSaturday.Checked = False
        chkSunday.Checked = False
        chkAllDays.Checked = False

        chkMonday.Enabled = True
        chkTuesday.Enabled = True
        chkWednesday.Enabled = True
        chkThursday.Enabled = True
        chkFriday.Enabled = True
        chkSaturday.Enabled = True
        chkSunday.Enabled = True
        chkAllDays.Enabled = True
    End Sub

    ''' <summary>
    ''' Every thing to do with formatting will happen here
    ''' </summary>
    Private Sub FormatControls()

        ' Select Case True runs the first branch whose checkbox is checked, so 24 hours takes
        ' priority over same-each-day, and same-each-day takes priority over all-days.
        Select Case True
            Case chk24Hours.Checked
                ' The day boxes are enabled before they are unchecked, then disabled again, so
                ' each unchecking goes through its handler and clears that day's times.
                chkMonday.Enabled = True
                chkTuesday.Enabled = True
                chkWednesday.Enabled = True
                chkThursday.Enabled = True
                chkFriday.Enabled = True
                chkSaturday.Enabled = True
                chkSunday.Enabled = True

                chkMonday.Checked = False
                chkTuesday.Checked = False
                chkWednesday.Checked = False
                chkThursday.Checked = False
                chkFriday.Checked = False
                chkSaturday.Checked = False
                chkSunday.Checked = False

                chkSameEachDay.Enabled = False
                ' Setting same-each-day to True raises its handler only if it was False. The
                ' handler calls FormatControls again, which takes this same branch, finds the box
                ' already checked, and so raises no further event.
                chkSameEachDay.Checked = True
                chkAllDays.Checked = False
                chkAllDays.Enabled = False

                chkMonday.Enabled = False
                chkTuesday.Enabled = False
                chkWednesday.Enabled = False
                chkThursday.Enabled = False
                chkFriday.Enabled = False
                chkSaturday.Enabled = False
                chkSunday.Enabled = False

            Case chkSameEachDay.Checked
                If CurrentOperation IsNot Nothing Then
                    ' Sunday's begin and end times are copied onto the record for every other day.
                    ' Sunday is the single source for a shared schedule.
                    CurrentOperation.MondayEndTime = CurrentOperation.SundayEndTime
                    CurrentOperation.TuesdayEndTime = CurrentOperation.SundayEndTime
                    CurrentOperation.WednesdayEndTime = CurrentOperation.SundayEndTime
                    CurrentOperation.ThursdayEndTime = CurrentOperation.SundayEndTime
                    CurrentOperation.FridayEndTime = CurrentOperation.SundayEndTime
                    CurrentOperation.SaturdayEndTime = CurrentOperation.SundayEndTime

                    CurrentOperation.MondayBeginTime = CurrentOperation.SundayBeginTime
                    CurrentOperation.TuesdayBeginTime = CurrentOperation.SundayBeginTime
                    CurrentOperation.WednesdayBeginTime = CurrentOperation.SundayBeginTime
                    CurrentOperation.ThursdayBeginTime = CurrentOperation.SundayBeginTime
                    CurrentOperation.FridayBeginTime = CurrentOperation.SundayBeginTime
                    CurrentOperation.SaturdayBeginTime = CurrentOperation.SundayBeginTime
                End If
                ' Refreshing the currency manager pushes the copied times, which were written
                ' straight to the record, out to the bound pickers.
                bsVendorOperations.CurrencyManager.Refresh()


                chkAllDays.Enabled = False
                chkAllDays.Checked = True

                chkMonday.Enabled = False
                chkTuesday.Enabled = False
                chkWednesday.Enabled = False
                chkThursday.Enabled = False
                chkFriday.Enabled = False
                chkSaturday.Enabled = False
                chkSunday.Enabled = False

                ' Checking the days raises their handlers. Because the days now hold Sunday's
                ' copied times, those handlers add no default time, unless Sunday itself had no
                ' begin time.
                chkMonday.Checked = True
                chkTuesday.Checked = True
                chkWednesday.Checked = True
                chkThursday.Checked = True
                chkFriday.Checked = True
                chkSaturday.Checked = True
                chkSunday.Checked = True

                ' Picker enablement is set after the day boxes are checked, because the day
                ' handlers have just enabled every picker. Only Sunday's pickers stay editable,
                ' and their ValueChanged handlers copy new values to the other days.
                dtmSundayBT.Enabled = True
                dtmSundayET.Enabled = True

                dtmMondayBT.Enabled = False
                dtmMondayET.Enabled = False

                dtmTuesdayBT.Enabled = False
                dtmTuesdayET.Enabled = False

                dtmWednesdayBT.Enabled = False
                dtmWednesdayET.Enabled = False

                dtmThursdayBT.Enabled = False
                dtmThursdayET.Enabled = False

                dtmFridayBT.Enabled = False
                dtmFridayET.Enabled = False

                dtmSaturdayBT.Enabled = False
                dtmSaturdayET.Enabled = False

            Case chkAllDays.Checked

            Case Else
                ' With no special mode on, each day's pickers are enabled exactly when that day is
                ' checked.
                dtmSundayBT.Enabled = chkSunday.Checked
                dtmSundayET.Enabled = chkSunday.Checked

                dtmMondayBT.Enabled = chkMonday.Checked
                dtmMondayET.Enabled = chkMonday.Checked

                dtmTuesdayBT.Enabled = chkTuesday.Checked
                dtmTuesdayET.Enabled = chkTuesday.Checked

                dtmWednesdayBT.Enabled = chkWednesday.Checked
                dtmWednesdayET.Enabled = chkWednesday.Checked

                dtmThursdayBT.Enabled = chkThursday.Checked
                dtmThursdayET.Enabled = chkThursday.Checked

                dtmFridayBT.Enabled = chkFriday.Checked
                dtmFridayET.Enabled = chkFriday.Checked

                dtmSaturdayBT.Enabled = chkSaturday.Checked
                dtmSaturdayET.Enabled = chkSaturday.Checked

        End Select

    End Sub

    ''' <summary>
    ''' Functionality for on Edit or NEW state will happen here
    ''' </summary>
    Private Sub OnEditOrNew()
        ' Each picker is enabled only if its day is checked and 24 hours is off. For example,
        ' Monday checked with 24 hours on gives a disabled picker.
        dtmSundayBT.Enabled = chkSunday.Checked AndAlso chk24Hours.Checked = False
        dtmSundayET.Enabled = chkSunday.Checked AndAlso chk24Hours.Checked = False

        dtmMondayBT.Enabled = chkMonday.Checked AndAlso chk24Hours.Checked = False
        dtmMondayET.Enabled = chkMonday.Checked AndAlso chk24Hours.Checked = False

        dtmTuesdayBT.Enabled = chkTuesday.Checked AndAlso chk24Hours.Checked = False
        dtmTuesdayET.Enabled = chkTuesday.Checked AndAlso chk24Hours.Checked = False

        dtmWednesdayBT.Enabled = chkWednesday.Checked AndAlso chk24Hours.Checked = False
        dtmWednesdayET.Enabled = chkWednesday.Checked AndAlso chk24Hours.Checked = False

        dtmThursdayBT.Enabled = chkThursday.Checked AndAlso chk24Hours.Checked = False
        dtmThursdayET.Enabled = chkThursday.Checked AndAlso chk24Hours.Checked = False

        dtmFridayBT.Enabled = chkFriday.Checked AndAlso chk24Hours.Checked = False
        dtmFridayET.Enabled = chkFriday.Checked AndAlso chk24Hours.Checked = False

        dtmSaturdayBT.Enabled = chkSaturday.Checked AndAlso chk24Hours.Checked = False
        dtmSaturdayET.Enabled = chkSaturday.Checked AndAlso chk24Hours.Checked = False

        ' Under 24 hours, every day is checked and every checkbox is locked. The day handlers
        ' raised by these changes keep the pickers disabled, because they see chk24Hours as
        ' checked.
        If chk24Hours.Checked Then

            chkSameEachDay.Enabled = False
            chkAllDays.Enabled = False

            chkMonday.Enabled = False
            chkTuesday.Enabled = False
            chkWednesday.Enabled = False
            chkThursday.Enabled = False
            chkFriday.Enabled = False
            chkSaturday.Enabled = False
            chkSunday.Enabled = False

            chkMonday.Checked = True
            chkTuesday.Checked = True
            chkWednesday.Checked = True
            chkThursday.Checked = True
            chkFriday.Checked = True
            chkSaturday.Checked = True
            chkSunday.Checked = True


        End If
    End Sub

    Private Sub bsVendorOperations_PositionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles bsVendorOperations.PositionChanged
        ' Security is reapplied on a position change only after data binding has been set up and a
        ' current record exists.
        If _dataBind AndAlso Not bsVendorOperations Is Nothing AndAlso Not bsVendorOperations.Current Is Nothing Then
            SetSecurity()

        End If
    End Sub

    Private Sub dtmSundayBT_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtmSundayBT.ValueChanged
        If _enableValidate Then
            ' Sunday's start time is copied only while same-each-day is on and 24 hours is off. It
            ' goes through the display properties, the same ones the day handlers use.
            If chkSameEachDay.Checked AndAlso chk24Hours.Checked = False Then

                Dim t As Date = dtmSundayBT.Value
                CurrentOperation.MondayStartTimeDisplay = t
                CurrentOperation.TuesdayStartTimeDisplay = t
                CurrentOperation.WednesdayStartTimeDisplay = t
                CurrentOperation.ThursdayStartTimeDisplay = t
                CurrentOperation.FridayStartTimeDisplay = t
                CurrentOperation.SaturdayStartTimeDisplay = t
            End If
        End If

    End Sub


    Private Sub dtmSundayET_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtmSundayET.ValueChanged
        If _enableValidate Then
            If chkSameEachDay.Checked AndAlso chk24Hours.Checked = False Then

                ' Sunday's end time is copied to the other six days by the same rule as the start
                ' time.
                Dim t As Date = dtmSundayET.Value
                CurrentOperation.MondayEndTimeDisplay = t
                CurrentOperation.TuesdayEndTimeDisplay = t
                CurrentOperation.WednesdayEndTimeDisplay = t
                CurrentOperation.ThursdayEndTimeDisplay = t
                CurrentOperation.FridayEndTimeDisplay = t
                CurrentOperation.SaturdayEndTimeDisplay = t
            End If
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Any change in the check state of delivery or internet re-evaluates whether the contractor
    ''' field is required, and may clear it.
    ''' </summary>
    Private Sub OnlineOrInternetChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDelivery.CheckStateChanged, chkInternet.CheckStateChanged
        EnableContractor()
    End Sub

    Private Sub EnableContractor()
        If Not CurrentOperation Is Nothing Then
            ' The contractor label is marked as required only when the text box is editable and
            ' the record has ContractorEnabled set.
            extBase.SetRequired(lblContractor, (Not txtContractor.ReadOnly AndAlso CurrentOperation.ContractorEnabled))
            If CurrentOperation.ContractorEnabled = False Then
                CurrentOperation.ContractorNm = Nothing
                ' The name is cleared on the record directly, so ReadValue re-reads the bound
                ' property to make the text box show the empty value. A text box with no binding
                ' is skipped.
                If txtContractor.DataBindings.Count > 0 Then
                    txtContractor.DataBindings(0).ReadValue()
                End If
            End If
        End If
    End Sub

    Private Sub chkOnline_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkOnline.CheckStateChanged
        If Not CurrentOperation Is Nothing Then
            ' A Nothing online flag counts as not online. All four order options are cleared, but
            ' only while a record is added or edited: a record the screen just shows (as while it
            ' binds again after a save) keeps its options.
            If _enableValidate AndAlso (CurrentOperation.OnlineVendorIn Is Nothing OrElse CurrentOperation.OnlineVendorIn = False) Then
                'uncheck all
                CurrentOperation.OOOCashierIn = Nothing
                CurrentOperation.OOODeliveryIn = Nothing
                CurrentOperation.OOOInStoreIn = Nothing
                CurrentOperation.OOOInternetIn = Nothing

                ' Each option was cleared on the record directly, so each bound checkbox re-reads
                ' its value to show the change. A checkbox without a binding is skipped.
                If chkCashier.DataBindings.Count > 0 Then chkCashier.DataBindings(0).ReadValue()
                If chkDelivery.DataBindings.Count > 0 Then chkDelivery.DataBindings(0).ReadValue()
                If chkInstoreCurb.DataBindings.Count > 0 Then chkInstoreCurb.DataBindings(0).ReadValue()
                If chkInternet.DataBindings.Count > 0 Then chkInternet.DataBindings(0).ReadValue()
            End If
            ' The contractor rule is re-evaluated on every change of the online flag, even when
            ' the order options are kept.
            EnableContractor()
        End If
    End Sub


End Class
