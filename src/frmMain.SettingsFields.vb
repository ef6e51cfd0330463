' Click handlers that let the operator edit numeric settings for up to four safes (open, close,
' immediate-open and lock delays, each indexed 0 to 3) and for several global values (safe count,
' minimum code length, open time, alarm time, alarm code). Every handler runs the same sequence:
' it returns at once while CommPort_Free_Flag is False, then shows an InputBox filled in with the
' text box's current text and a localized range prompt. It accepts the answer only if it is
' non-empty, numeric, numerically different from the current text and inside the field's bounds.
' An accepted value is written to the matching Settings member and reformatted into the text box,
' the box is tinted LightPink and cmd_Validation is made visible. Option Strict Off lets the
' Double returned by Val be assigned to the Settings members without explicit conversion.
Option Strict Off
Option Explicit On

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Edits the open delay of safe index 0, accepting 0 to 1899. The other open-delay handlers
    ''' differ only in the index, the group box and label used for the dialog title, and the text
    ''' box they update.
    ''' </summary>
    Private Sub txt_SafeOpenDelay0_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SafeOpenDelay0.Click

        Dim input_value, msg, resp, GroupText As String
        ' While the flag is False the click does nothing at all, not even the focus move at the
        ' end, so the edit is refused rather than queued for later.
        If CommPort_Free_Flag = False Then  'Processing something else
            Exit Sub
        End If

        ' The prompt is built from three localized fragments placed around the literal bounds. The
        ' bounds shown here must be kept in step by hand with the numbers tested in the range
        ' check below, since nothing ties them together.
        msg = LanguageString(62, LCID_) & " 0 " & LanguageString(63, LCID_) & " 1899 " & LanguageString(64, LCID_)
        ' The displayed text is the dialog's default, so the operator can confirm it unchanged; it
        ' is also the baseline for the change test further down.
        input_value = txt_SafeOpenDelay0.Text
        ' The title joins the safe's group box caption and the field label with " : ", which tells
        ' apart the four otherwise identical dialogs, one per safe.
        GroupText = grpbox_Safe0.Text & " : " & lbl_SafeOpenDelay0.Text
        ' InputBox blocks until the operator answers, so the rest of the handler always works on a
        ' single final answer.
        resp = InputBox(msg, GroupText, input_value)

        ' InputBox returns an empty string when the user cancels, so a cancel and a blank answer
        ' both leave the setting untouched.
        If resp <> "" Then
            ' Non-numeric text is dropped silently. IsNumeric accepts a sign, so an answer such as
            ' "-5" gets past this test and is then rejected by the range check instead.
            If IsNumeric(resp) Then
                ' Comparing with Val rather than as strings treats "5" and the displayed "005" as
                ' equal, so re-entering the current value neither writes Settings nor turns the
                ' box pink.
                If Val(input_value) <> Val(resp) Then
                    ' Both ends are inclusive. A value outside 0 to 1899 is discarded with no
                    ' message and the old text stays in the box.
                    If (Val(resp) >= 0) And (Val(resp) <= 1899) Then
                        ' Val returns a Double; any conversion to the type of this indexed member
                        ' relies on Option Strict Off.
                        Settings.SetSafeOpenDelay(0) = Val(resp)
                        ' The text is rebuilt from the parsed number, not copied from the answer,
                        ' so 7 shows as "007". "000" only sets a minimum width, so 1500 still
                        ' shows all four digits.
                        txt_SafeOpenDelay0.Text = Val(resp).ToString("000")

                        ' LightPink, together with the visible cmd_Validation button, marks this
                        ' field as edited in this session.
                        txt_SafeOpenDelay0.BackColor = System.Drawing.Color.LightPink
                        cmd_Validation.Visible = True
                    End If
                End If
            End If
        End If

        ' Runs on every path past the port check, including cancel and rejected input, and moves
        ' input focus from the clicked text box to the tab control.
        tab_settings.Focus()
    End Sub
    ''' <summary>
    ''' Same flow for safe index 1; grpbox_Safe1 and lbl_SafeOpenDelay1 form the dialog title.
    ''' </summary>
    Private Sub txt_SafeOpenDelay1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SafeOpenDelay1.Click
        Dim input_value, msg, resp, GroupText As String
        If CommPort_Free_Flag = False Then  'Processing something else
            Exit Sub
        End If

        msg = LanguageString(62, LCID_) & " 0 " & LanguageString(63, LCID_) & " 1899 " & LanguageString(64, LCID_)
        input_value = txt_SafeOpenDelay1.Text
        GroupText = grpbox_Safe1.Text & " : " & lbl_SafeOpenDelay1.Text
        resp = InputBox(msg, GroupText, input_value)

        If resp <> "" Then
            If IsNumeric(resp) Then
                If Val(input_value) <> Val(resp) Then
                    If (Val(resp) >= 0) And (Val(resp) <= 1899) Then
                        Settings.SetSafeOpenDelay(1) = Val(resp)
                        txt_SafeOpenDelay1.Text = Val(resp).ToString("000")
                        txt_SafeOpenDelay1.BackColor = System.Drawing.Color.LightPink
                        cmd_Validation.Visible = True
                    End If
                End If
            End If
        End If
        tab_settings.Focus()
    End Sub
    ''' <summary>
    ''' Same flow for safe index 2, with the same 0 to 1899 range.
    ''' </summary>
    Private Sub txt_SafeOpenDelay2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SafeOpenDelay2.Click
        Dim input_value, msg, resp, GroupText As String
        If CommPort_Free_Flag = False Then  'Processing something else
            Exit Sub
        End If
        msg = LanguageString(62, LCID_) & " 0 " & LanguageString(63, LCID_) & " 1899 " & LanguageString(64, LCID_)
        input_value = txt_SafeOpenDelay2.Text
        GroupText = grpbox_Safe2.Text & " : " & lbl_SafeOpenDelay2.Text
        resp = InputBox(msg, GroupText, input_value)

        If resp <> "" Then
            If IsNumeric(resp) Then
                If Val(input_value) <> Val(resp) Then
                    If (Val(resp) >= 0) And (Val(resp) <= 1899) Then
                        Settings.SetSafeOpenDelay(2) = Val(resp)
                        txt_SafeOpenDelay2.Text = Val(resp).ToString("000")
                        txt_SafeOpenDelay2.BackColor = System.Drawing.Color.LightPink
                        cmd_Validation.Visible = True
                    End If
                End If
            End If
        End If
        tab_settings.Focus()
    End Sub
    ''' <summary>
    ''' Same flow for safe index 3, the highest index used by the per-safe handlers, which matches
    ''' the upper bound of 4 in the safe count field.
    ''' </summary>
    Private Sub txt_SafeOpenDelay3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SafeOpenDelay3.Click
        Dim input_value, msg, resp, GroupText As String
        If CommPort_Free_Flag = False Then  'Processing something else
            Exit Sub
        End If
        msg = LanguageString(62, LCID_) & " 0 " & LanguageString(63, LCID_) & " 1899 " & LanguageString(64, LCID_)
        input_value = txt_SafeOpenDelay3.Text
        GroupText = grpbox_Safe3.Text & " : " & lbl_SafeOpenDelay3.Text
        resp = InputBox(msg, GroupText, input_value)

        If resp <> "" Then
            If IsNumeric(resp) Then
                If Val(input_value) <> Val(resp) Then
                    If (Val(resp) >= 0) And (Val(resp) <= 1899) Then
                        Settings.SetSafeOpenDelay(3) = Val(resp)
                        txt_SafeOpenDelay3.Text = Val(resp).ToString("000")
                        txt_SafeOpenDelay3.BackColor = System.Drawing.Color.LightPink
                        cmd_Validation.Visible = True
                    End If
                End If
            End If
        End If
        tab_settings.Focus()
    End Sub

    ''' <summary>
    ''' The close delay for safe 0 follows the open-delay flow, but its range is the narrower 0 to
    ''' 999 and it writes through SetSafeCloseDelay.
    ''' </summary>
    Private Sub txt_SafeCloseDelay0_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SafeCloseDelay0.Click
        Dim input_value, msg, resp, GroupText As String
        If CommPort_Free_Flag = False Then  'Processing something else
            Exit Sub
        End If

        ' The 999 in this prompt must agree with the 999 in the range check below.
        msg = LanguageString(62, LCID_) & " 0 " & LanguageString(63, LCID_) & " 999 " & LanguageString(64, LCID_)
        input_value = txt_SafeCloseDelay0.Text
        GroupText = grpbox_Safe0.Text & " : " & lbl_SafeCloseDelay0.Text
        resp = InputBox(msg, GroupText, input_value)

        If resp <> "" Then
            If IsNumeric(resp) Then
                If Val(input_value) <> Val(resp) Then
                    ' Three-digit padding covers this whole range, so 999 shows as "999" and 12 as
                    ' "012".
                    If (Val(resp) >= 0) And (Val(resp) <= 999) Then
                        Settings.SetSafeCloseDelay(0) = Val(resp)
                        txt_SafeCloseDelay0.Text = Val(resp).ToString("000")
                        txt_SafeCloseDelay0.BackColor = System.Drawing.Color.LightPink
                        cmd_Validation.Visible = True
                    End If
                End If
            End If
        End If
        tab_settings.Focus()

    End Sub
    ''' <summary>
    ''' Close delay for safe index 1; apart from the index, title controls and text box it matches
    ''' the safe 0 handler.
    ''' </summary>
    Private Sub txt_SafeCloseDelay1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SafeCloseDelay1.Click
        Dim input_value, msg, resp, GroupText As String
        If CommPort_Free_Flag = False Then  'Processing something else
            Exit Sub
        End If
        msg = LanguageString(62, LCID_) & " 0 " & LanguageString(63, LCID_) & " 999 " & LanguageString(64, LCID_)
        input_value = txt_SafeCloseDelay1.Text
        GroupText = grpbox_Safe1.Text & " : " & lbl_SafeCloseDelay1.Text
        resp = InputBox(msg, GroupText, input_value)

        If resp <> "" Then
            If IsNumeric(resp) Then
                If Val(input_value) <> Val(resp) Then
                    If (Val(resp) >= 0) And (Val(resp) <= 999) Then
                        Settings.SetSafeCloseDelay(1) = Val(resp)
                        txt_SafeCloseDelay1.Text = Val(resp).ToString("000")
                        txt_SafeCloseDelay1.BackColor = System.Drawing.Color.LightPink
                        cmd_Validation.Visible = True
                    End If
                End If
            End If
        End If
        tab_settings.Focus()
    End Sub
    ''' <summary>
    ''' Close delay for safe index 2, range 0 to 999.
    ''' </summary>
    Private Sub txt_SafeCloseDelay2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SafeCloseDelay2.Click
        Dim input_value, msg, resp, GroupText As String
        If CommPort_Free_Flag = False Then  'Processing something else
            Exit Sub
        End If
        msg = LanguageString(62, LCID_) & " 0 " & LanguageString(63, LCID_) & " 999 " & LanguageString(64, LCID_)
        input_value = txt_SafeCloseDelay2.Text
        GroupText = grpbox_Safe2.Text & " : " & lbl_SafeCloseDelay2.Text
        resp = InputBox(msg, GroupText, input_value)

        If resp <> "" Then
            If IsNumeric(resp) Then
                If Val(input_value) <> Val(resp) Then
                    If (Val(resp) >= 0) And (Val(resp) <= 999) Then
                        Settings.SetSafeCloseDelay(2) = Val(resp)
                        txt_SafeCloseDelay2.Text = Val(resp).ToString("000")
                        txt_SafeCloseDelay2.BackColor = System.Drawing.Color.LightPink
                        cmd_Validation.Visible = True
                    End If
                End If
            End If
        End If
        tab_settings.Focus()
    End Sub
    ''' <summary>
    ''' Close delay for safe index 3, range 0 to 999.
    ''' </summary>
    Private Sub txt_SafeCloseDelay3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SafeCloseDelay3.Click
        Dim input_value, msg, resp, GroupText As String
        If CommPort_Free_Flag = False Then  'Processing something else
            Exit Sub
        End If
        msg = LanguageString(62, LCID_) & " 0 " & LanguageString(63, LCID_) & " 999 " & LanguageString(64, LCID_)
        input_value = txt_SafeCloseDelay3.Text
        GroupText = grpbox_Safe3.Text & " : " & lbl_SafeCloseDelay3.Text
        resp = InputBox(msg, GroupText, input_value)

        If resp <> "" Then
            If IsNumeric(resp) Then
                If Val(input_value) <> Val(resp) Then
                    If (Val(resp) >= 0) And (Val(resp) <= 999) Then
                        Settings.SetSafeCloseDelay(3) = Val(resp)
                        txt_SafeCloseDelay3.Text = Val(resp).ToString("000")
                        txt_SafeCloseDelay3.BackColor = System.Drawing.Color.LightPink
                        cmd_Validation.Visible = True
                    End If
                End If
            End If
        End If
        tab_settings.Focus()
    End Sub

    ''' <summary>
    ''' The immediate-open delay for safe 0 accepts 0 to 99, is stored through SetImediateOpenDelay
    ''' and is shown with two-digit padding.
    ''' </summary>
    Private Sub txt_SafeImedDelay0_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SafeImedDelay0.Click
        Dim input_value, msg, resp, GroupText As String
        If CommPort_Free_Flag = False Then  'Processing something else
            Exit Sub
        End If
        ' The upper bound is 99 here, so the prompt and the check below both differ from the
        ' three-digit delay fields.
        msg = LanguageString(62, LCID_) & " 0 " & LanguageString(63, LCID_) & " 99 " & LanguageString(64, LCID_)
        input_value = txt_SafeImedDelay0.Text
        GroupText = grpbox_Safe0.Text & " : " & lbl_SafeImedDelay0.Text
        resp = InputBox(msg, GroupText, input_value)

        If resp <> "" Then
            If IsNumeric(resp) Then
                If Val(input_value) <> Val(resp) Then
                    If (Val(resp) >= 0) And (Val(resp) <= 99) Then
                        Settings.SetImediateOpenDelay(0) = Val(resp)
                        ' "00" matches the two-digit maximum, so 5 shows as "05", while the
                        ' three-digit delay fields use "000".
                        txt_SafeImedDelay0.Text = Val(resp).ToString("00")
                        txt_SafeImedDelay0.BackColor = System.Drawing.Color.LightPink
                        cmd_Validation.Visible = True
                    End If
                End If
            End If
        End If
        tab_settings.Focus()
    End Sub
    ''' <summary>
    ''' Immediate-open delay for safe index 1, range 0 to 99.
    ''' </summary>
    Private Sub txt_SafeImedDelay1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SafeImedDelay1.Click
        Dim input_value, msg, resp, GroupText As String
        If CommPort_Free_Flag = False Then  'Processing something else
            Exit Sub
        End If
        msg = LanguageString(62, LCID_) & " 0 " & LanguageString(63, LCID_) & " 99 " & LanguageString(64, LCID_)
        input_value = txt_SafeImedDelay1.Text
        GroupText = grpbox_Safe1.Text & " : " & lbl_SafeImedDelay1.Text
        resp = InputBox(msg, GroupText, input_value)

        If resp <> "" Then
            If IsNumeric(resp) Then
                If Val(input_value) <> Val(resp) Then
                    If (Val(resp) >= 0) And (Val(resp) <= 99) Then
                        Settings.SetImediateOpenDelay(1) = Val(resp)
                        txt_SafeImedDelay1.Text = Val(resp).ToString("00")
                        txt_SafeImedDelay1.BackColor = System.Drawing.Color.LightPink
                        cmd_Validation.Visible = True
                    End If
                End If
            End If
        End If
        tab_settings.Focus()
    End Sub
    ''' <summary>
    ''' Immediate-open delay for safe index 2, range 0 to 99.
    ''' </summary>
    Private Sub txt_SafeImedDelay2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SafeImedDelay2.Click
        Dim input_value, msg, resp, GroupText As String
        If CommPort_Free_Flag = False Then  'Processing something else
            Exit Sub
        End If
        msg = LanguageString(62, LCID_) & " 0 " & LanguageString(63, LCID_) & " 99 " & LanguageString(64, LCID_)
        input_value = txt_SafeImedDelay2.Text
        GroupText = grpbox_Safe2.Text & " : " & lbl_SafeImedDelay2.Text
        resp = InputBox(msg, GroupText, input_value)

        If resp <> "" Then
            If IsNumeric(resp) Then
                If Val(input_value) <> Val(resp) Then
                    If (Val(resp) >= 0) And (Val(resp) <= 99) Then
                        Settings.SetImediateOpenDelay(2) = Val(resp)
                        txt_SafeImedDelay2.Text = Val(resp).ToString("00")
                        txt_SafeImedDelay2.BackColor = System.Drawing.Color.LightPink
                        cmd_Validation.Visible = True
                    End If
                End If
            End If
        End If
        tab_settings.Focus()
    End Sub
    ''' <summary>
    ''' Immediate-open delay for safe index 3, range 0 to 99.
    ''' </summary>
    Private Sub txt_SafeImedDelay3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SafeImedDelay3.Click
        Dim input_value, msg, resp, GroupText As String
        If CommPort_Free_Flag = False Then  'Processing something else
            Exit Sub
        End If
        msg = LanguageString(62, LCID_) & " 0 " & LanguageString(63, LCID_) & " 99 " & LanguageString(64, LCID_)
        input_value = txt_SafeImedDelay3.Text
        GroupText = grpbox_Safe3.Text & " : " & lbl_SafeImedDelay3.Text
        resp = InputBox(msg, GroupText, input_value)

        If resp <> "" Then
            If IsNumeric(resp) Then
                If Val(input_value) <> Val(resp) Then
                    If (Val(resp) >= 0) And (Val(resp) <= 99) Then
                        Settings.SetImediateOpenDelay(3) = Val(resp)
                        txt_SafeImedDelay3.Text = Val(resp).ToString("00")
                        txt_SafeImedDelay3.BackColor = System.Drawing.Color.LightPink
                        cmd_Validation.Visible = True
                    End If
                End If
            End If
        End If
        tab_settings.Focus()
    End Sub

    ''' <summary>
    ''' Lock delay for safe 0, stored through SetAlarmLockTime with the same 0 to 1899 range and
    ''' three-digit minimum width as the open delay.
    ''' </summary>
    Private Sub txt_SafeLockDelay0_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SafeLockDelay0.Click
        Dim input_value, msg, resp, GroupText As String
        If CommPort_Free_Flag = False Then  'Processing something else
            Exit Sub
        End If
        msg = LanguageString(62, LCID_) & " 0 " & LanguageString(63, LCID_) & " 1899 " & LanguageString(64, LCID_)
        input_value = txt_SafeLockDelay0.Text
        GroupText = grpbox_Safe0.Text & " : " & lbl_SafeLockDelay0.Text
        resp = InputBox(msg, GroupText, input_value)

        If resp <> "" Then
            If IsNumeric(resp) Then
                If Val(input_value) <> Val(resp) Then
                    If (Val(resp) >= 0) And (Val(resp) <= 1899) Then
                        Settings.SetAlarmLockTime(0) = Val(resp)
                        txt_SafeLockDelay0.Text = Val(resp).ToString("000")
                        txt_SafeLockDelay0.BackColor = System.Drawing.Color.LightPink
                        cmd_Validation.Visible = True
                    End If
                End If
            End If
        End If
        tab_settings.Focus()
    End Sub
    ''' <summary>
    ''' Lock delay for safe index 1, range 0 to 1899.
    ''' </summary>
    Private Sub txt_SafeLockDelay1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SafeLockDelay1.Click
        Dim input_value, msg, resp, GroupText As String
        If CommPort_Free_Flag = False Then  'Processing something else
            Exit Sub
        End If
        msg = LanguageString(62, LCID_) & " 0 " & LanguageString(63, LCID_) & " 1899 " & LanguageString(64, LCID_)
        input_value = txt_SafeLockDelay1.Text
        GroupText = grpbox_Safe1.Text & " : " & lbl_SafeLockDelay1.Text
        resp = InputBox(msg, GroupText, input_value)

        If resp <> "" Then
            If IsNumeric(resp) Then
                If Val(input_value) <> Val(resp) Then
                    If (Val(resp) >= 0) And (Val(resp) <= 1899) Then
                        Settings.SetAlarmLockTime(1) = Val(resp)
                        txt_SafeLockDelay1.Text = Val(resp).ToString("000")
                        txt_SafeLockDelay1.BackColor = System.Drawing.Color.LightPink
                        cmd_Validation.Visible = True
                    End If
                End If
            End If
        End If

        tab_settings.Focus()
    End Sub
    ''' <summary>
    ''' Lock delay for safe index 2, range 0 to 1899.
    ''' </summary>
    Private Sub txt_SafeLockDelay2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SafeLockDelay2.Click
        Dim input_value, msg, resp, GroupText As String
        If CommPort_Free_Flag = False Then  'Processing something else
            Exit Sub
        End If
        msg = LanguageString(62, LCID_) & " 0 " & LanguageString(63, LCID_) & " 1899 " & LanguageString(64, LCID_)
        input_value = txt_SafeLockDelay2.Text
        GroupText = grpbox_Safe2.Text & " : " & lbl_SafeLockDelay2.Text
        resp = InputBox(msg, GroupText, input_value)

        If resp <> "" Then
            If IsNumeric(resp) Then
                If Val(input_value) <> Val(resp) Then
                    If (Val(resp) >= 0) And (Val(resp) <= 1899) Then
                        Settings.SetAlarmLockTime(2) = Val(resp)
                        txt_SafeLockDelay2.Text = Val(resp).ToString("000")
                        txt_SafeLockDelay2.BackColor = System.Drawing.Color.LightPink
                        cmd_Validation.Visible = True
                    End If
                End If
            End If
        End If
        tab_settings.Focus()
    End Sub
    ''' <summary>
    ''' Lock delay for safe index 3, range 0 to 1899.
    ''' </summary>
    Private Sub txt_SafeLockDelay3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SafeLockDelay3.Click
        Dim input_value, msg, resp, GroupText As String
        If CommPort_Free_Flag = False Then  'Processing something else
            Exit Sub
        End If

        msg = LanguageString(62, LCID_) & " 0 " & LanguageString(63, LCID_) & " 1899 " & LanguageString(64, LCID_)
        input_value = txt_SafeLockDelay3.Text
        GroupText = grpbox_Safe3.Text & " : " & lbl_SafeLockDelay3.Text
        resp = InputBox(msg, GroupText, input_value)

        If resp <> "" Then
            If IsNumeric(resp) Then
                If Val(input_value) <> Val(resp) Then
                    If (Val(resp) >= 0) And (Val(resp) <= 1899) Then
                        Settings.SetAlarmLockTime(3) = Val(resp)
                        txt_SafeLockDelay3.Text = Val(resp).ToString("000")
                        txt_SafeLockDelay3.BackColor = System.Drawing.Color.LightPink
                        cmd_Validation.Visible = True
                    End If
                End If
            End If
        End If
        tab_settings.Focus()
    End Sub

    ''' <summary>
    ''' Global safe count from 1 to 4. No group box applies to a global value, so the label alone
    ''' titles the dialog.
    ''' </summary>
    Private Sub txt_SafeCount_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SafeCount.Click
        Dim input_value, msg, resp, GroupText As String
        If CommPort_Free_Flag = False Then  'Processing something else
            Exit Sub
        End If

        msg = LanguageString(62, LCID_) & " 1 " & LanguageString(63, LCID_) & " 4 " & LanguageString(64, LCID_)
        input_value = txt_SafeCount.Text
        GroupText = lbl_SafeCount.Text
        resp = InputBox(msg, GroupText, input_value)

        If resp <> "" Then
            If IsNumeric(resp) Then
                If Val(input_value) <> Val(resp) Then
                    ' Unlike the delays, zero is excluded, so this dialog cannot set the count
                    ' below one.
                    If (Val(resp) >= 1) And (Val(resp) <= 4) Then
                        Settings.Safe_Count = Val(resp)
                        ' The text is read back from Settings.Safe_Count after the assignment
                        ' rather than from the parsed answer, so it shows whatever value that
                        ' member then holds.
                        txt_SafeCount.Text = Settings.Safe_Count.ToString()
                        txt_SafeCount.BackColor = System.Drawing.Color.LightPink
                        cmd_Validation.Visible = True
                    End If
                End If
            End If
        End If
        tab_settings.Focus()
    End Sub

    ''' <summary>
    ''' Minimum code length, accepting 2 to 8 and shown without padding, so 4 displays as "4".
    ''' </summary>
    Private Sub txt_MinCodeLenght_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_MinCodeLenght.Click
        Dim input_value, msg, resp, GroupText As String
        If CommPort_Free_Flag = False Then  'Processing something else
            Exit Sub
        End If

        msg = LanguageString(62, LCID_) & " 2 " & LanguageString(63, LCID_) & " 8 " & LanguageString(64, LCID_)
        input_value = txt_MinCodeLenght.Text
        GroupText = lbl_MinCodeLenght.Text
        resp = InputBox(msg, GroupText, input_value)

        If resp <> "" Then
            If IsNumeric(resp) Then
                If Val(input_value) <> Val(resp) Then
                    If (Val(resp) >= 2) And (Val(resp) <= 8) Then
                        Settings.Min_Code_Length = Val(resp)
                        txt_MinCodeLenght.Text = Val(resp).ToString()
                        txt_MinCodeLenght.BackColor = System.Drawing.Color.LightPink
                        cmd_Validation.Visible = True
                    End If
                End If
            End If
        End If
        tab_settings.Focus()
    End Sub

    ''' <summary>
    ''' Open time is entered in the units shown in the text box but stored in tens of those units,
    ''' with an accepted range of 30 to 990.
    ''' </summary>
    Private Sub txt_OpenTime_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OpenTime.Click
        Dim input_value, msg, resp, GroupText As String
        If CommPort_Free_Flag = False Then  'Processing something else
            Exit Sub
        End If

        msg = LanguageString(62, LCID_) & " 30 " & LanguageString(63, LCID_) & " 990 " & LanguageString(64, LCID_)
        input_value = txt_OpenTime.Text
        GroupText = lbl_OpenTime.Text
        resp = InputBox(msg, GroupText, input_value)


        If resp <> "" Then
            If IsNumeric(resp) Then
                ' The change test compares against the displayed multiple of ten, so entering 125
                ' while the box shows 120 counts as a change even though 12 would be stored again.
                If Val(input_value) <> Val(resp) Then
                    If (Val(resp) >= 30) And (Val(resp) <= 990) Then
                        ' Fix truncates after dividing by 10, so 125 stores 12, 30 stores 3 and
                        ' 990 stores 99; the stored value always fits in two digits.
                        Settings.Open_Time = Fix(Val(resp) / 10)
                        ' The box shows the stored value times ten, so an entry of 125 is
                        ' displayed as 120 and the operator sees the value actually kept.
                        txt_OpenTime.Text = (Fix(Val(resp) / 10) * 10).ToString()
                        txt_OpenTime.BackColor = System.Drawing.Color.LightPink
                        cmd_Validation.Visible = True
                    End If
                End If
            End If
        End If

        tab_settings.Focus()
    End Sub

    ''' <summary>
    ''' Alarm time from 1 to 60, stored and displayed as entered with no scaling or padding.
    ''' </summary>
    Private Sub txt_AlarmTime_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_AlarmTime.Click
        Dim input_value, msg, resp, GroupText As String

        If CommPort_Free_Flag = False Then  'Processing something else
            Exit Sub
        End If

        msg = LanguageString(62, LCID_) & " 1 " & LanguageString(63, LCID_) & " 60 " & LanguageString(64, LCID_)
        input_value = txt_AlarmTime.Text
        GroupText = lbl_AlarmTime.Text
        resp = InputBox(msg, GroupText, input_value)

        If resp <> "" Then
            If IsNumeric(resp) Then
                If Val(input_value) <> Val(resp) Then
                    ' Zero is outside the range, so the shortest alarm time this dialog can set is
                    ' 1.
                    If (Val(resp) >= 1) And (Val(resp) <= 60) Then
                        Settings.Alarm_Time = Val(resp)
                        txt_AlarmTime.Text = Val(resp).ToString()
                        txt_AlarmTime.BackColor = System.Drawing.Color.LightPink
                        cmd_Validation.Visible = True
                    End If
                End If
            End If
        End If
        tab_settings.Focus()
    End Sub

    ''' <summary>
    ''' Alarm code: a single digit from 7 to 9.
    ''' </summary>
    Private Sub txt_AlarmCode_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_AlarmCode.Click
        Dim input_value, msg, resp, GroupText As String

        If CommPort_Free_Flag = False Then  'Processing something else
            Exit Sub
        End If

        ' The prompt bounds 7 and 9 are digits the operator types, not the values later written to
        ' Settings.
        msg = LanguageString(62, LCID_) & " 7 " & LanguageString(63, LCID_) & " 9 " & LanguageString(64, LCID_)
        input_value = txt_AlarmCode.Text
        GroupText = lbl_AlarmCode.Text
        resp = InputBox(msg, GroupText, input_value)
        If resp <> "" Then
            If IsNumeric(resp) Then
                If Val(input_value) <> Val(resp) Then
                    If (Val(resp) >= 7) And (Val(resp) <= 9) Then
                        ' Adding 48 turns the digit into its ASCII character code, so 7 stores 55,
                        ' 8 stores 56 and 9 stores 57, the codes of the characters "7", "8" and
                        ' "9".
                        Settings.Alarm_Code = Val(resp) + 48
                        ' The box keeps the plain digit, so later clicks compare digit against
                        ' digit in the change test and not against the stored character code.
                        txt_AlarmCode.Text = Val(resp).ToString()
                        txt_AlarmCode.BackColor = System.Drawing.Color.LightPink
                        cmd_Validation.Visible = True
                    End If
                End If
            End If
        End If
        ' As in every handler, focus leaves the text box even when the dialog was cancelled or the
        ' answer rejected.
        tab_settings.Focus()
    End Sub


End Class
