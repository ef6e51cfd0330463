Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These fields are WithEvents, so assigning a different control to one moves any Handles-bound
    ''' handlers from the old control to the new one. Replace controls by assignment, not by adding
    ''' new fields.
    ''' </summary>
    Friend WithEvents lbl_SafeImedDelay3 As Label
    ''' <summary>
    ''' Safe 1 and safe 2 each have a label and text box pair for the Open, Imed, Lock and Close
    ''' delays, numbered by safe. Safe 3 uses the same naming, so code that builds a field name from
    ''' a delay kind and a safe number has to match these spellings exactly.
    ''' </summary>
    Friend WithEvents txt_SafeImedDelay3 As TextBox
    Friend WithEvents lbl_SafeOpenDelay3 As Label
    Friend WithEvents txt_SafeOpenDelay3 As TextBox
    Friend WithEvents grpbox_Safe2 As GroupBox
    Friend WithEvents lbl_SafeCloseDelay2 As Label
    Friend WithEvents txt_SafeCloseDelay2 As TextBox
    Friend WithEvents lbl_SafeLockDelay2 As Label
    Friend WithEvents txt_SafeLockDelay2 As TextBox
    Friend WithEvents lbl_SafeImedDelay2 As Label
    Friend WithEvents txt_SafeImedDelay2 As TextBox
    Friend WithEvents lbl_SafeOpenDelay2 As Label
    Friend WithEvents txt_SafeOpenDelay2 As TextBox
    Friend WithEvents grpbox_Safe1 As GroupBox
    Friend WithEvents lbl_SafeCloseDelay1 As Label
    ''' <summary>
    ''' Delays are held as TextBox text, so they are strings and must be parsed before use as
    ''' numbers.
    ''' </summary>
    Friend WithEvents txt_SafeCloseDelay1 As TextBox
    Friend WithEvents lbl_SafeLockDelay1 As Label
    Friend WithEvents txt_SafeLockDelay1 As TextBox
    Friend WithEvents lbl_SafeImedDelay1 As Label
    Friend WithEvents txt_SafeImedDelay1 As TextBox
    Friend WithEvents lbl_SafeOpenDelay1 As Label
    Friend WithEvents txt_SafeOpenDelay1 As TextBox
    Friend WithEvents grpbox_SpecSettings As GroupBox
    ''' <summary>
    ''' The spelling Lenght in both the label and text box names must be kept wherever these fields
    ''' are referenced. Renaming only one of the two would break that code.
    ''' </summary>
    Friend WithEvents lbl_MinCodeLenght As Label
    ''' <summary>
    ''' Like the delay boxes, the min code length, alarm time, alarm code, safe count and open time
    ''' values are held as TextBox text. Each must be parsed before it is used as a number.
    ''' </summary>
    Friend WithEvents txt_MinCodeLenght As TextBox
    Friend WithEvents lbl_AlarmTime As Label
    Friend WithEvents txt_AlarmTime As TextBox
    Friend WithEvents lbl_AlarmCode As Label
    Friend WithEvents txt_AlarmCode As TextBox
    Friend WithEvents lbl_SafeCount As Label
    Friend WithEvents txt_SafeCount As TextBox
    Friend WithEvents lbl_OpenTime As Label
    Friend WithEvents txt_OpenTime As TextBox
    ''' <summary>
    ''' Each option here pairs a Label with a CheckBox, and the declaration order does not keep each
    ''' pair next to each other. The value comes from the CheckBox Checked property, which is a
    ''' Boolean, so these settings are on or off.
    ''' </summary>
    Friend WithEvents lbl_EnableBlinker As Label
    Friend WithEvents lbl_ExtAlarm As Label
    Friend WithEvents chk_ExtAlarm As CheckBox
    Friend WithEvents chk_EnableBlinker As CheckBox
    Friend WithEvents grpbox_Setting As GroupBox
    Friend WithEvents chk_SilentAlarm As CheckBox
    Friend WithEvents chk_CodeRepeat As CheckBox
    Friend WithEvents lbl_SilentAlarm As Label
    Friend WithEvents lbl_CodeRepeat As Label
    Friend WithEvents chk_OpenSound As CheckBox
    Friend WithEvents chk_CloseSound As CheckBox
    Friend WithEvents lbl_OpenSound As Label
    Friend WithEvents lbl_CloseSound As Label
    Friend WithEvents chk_KeySound As CheckBox
    Friend WithEvents lbl_KeySound As Label
    Friend WithEvents lbl_LngSelect As Label
    ''' <summary>
    ''' The language choice comes from the ComboBox selection rather than from typed text.
    ''' </summary>
    Friend WithEvents cmb_SetLng As ComboBox
    Friend WithEvents cmd_Validation As Button
    Friend WithEvents cmd_RestoreSettings As Button
    Friend WithEvents cmd_FirmWareDownLoad As Button
    Friend WithEvents lbl_Version As Label
    Friend WithEvents grpbox_SafeOperations As GroupBox
    Friend WithEvents grpbox_User As GroupBox
    Friend WithEvents grpbox_Password As GroupBox
    Friend WithEvents cmd_Password As Button
    ''' <summary>
    ''' As a WithEvents TextBox, txt_Password can have its events bound by Handles clauses on
    ''' frmMain, like cmd_Password next to it.
    ''' </summary>
    Friend WithEvents txt_Password As TextBox
    ''' <summary>
    ''' Keep these rights check boxes under the names they have now.
    ''' </summary>
    Friend WithEvents chk_I As CheckBox
    Friend WithEvents chk_S1 As CheckBox
    Friend WithEvents chk_S2 As CheckBox
    Friend WithEvents chk_S3 As CheckBox
    Friend WithEvents chk_S4 As CheckBox
    Friend WithEvents chk_A As CheckBox
    Friend WithEvents chk_P As CheckBox
    Friend WithEvents chk_B As CheckBox
    Friend WithEvents lbl_UserId As Label
    ''' <summary>
    ''' Password_Timer is declared WithEvents like the controls, so its events can also be bound
    ''' with Handles clauses.
    ''' </summary>
    Friend WithEvents Password_Timer As Timer
    Friend WithEvents cmd_Alarm As Button
    Friend WithEvents grpbox_Open1 As GroupBox
End Class
