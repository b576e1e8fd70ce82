Imports TwiPonBoxFW.Type


''' <summary>
''' Settings dialog that loads the stored application configuration into its controls, lets the user
''' edit account, alert sound, option flags, row height, font and two colours, and saves them as a
''' new configuration object. Load sets the title and calls init_Proc, which fills the wav list
''' before restoring saved choices so the saved file name can be matched. The font and colour
''' buttons change only lbl_font_dmy and the two colour panels, and btn_ok_Click reads those
''' controls when saving. What happens after closing depends on frm_Main.NUM_Stat: the first-run
''' path goes to frm_Start or exits, and otherwise Form3 is resumed with its timer re-enabled.
''' </summary>
Public Class frm_Set

    '==============================================================================
    '   機能：
    '       初期設定画面 - ＯＫボタンイベント
    '   引数：
    '       ByVal sender As System.Object, ByVal e As System.EventArgs
    '   戻り値：
    '       なし
    '==============================================================================
    Private Sub btn_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ok.Click

        ' Holds the configuration as it was before saving, so the account can be compared with the
        ' new one after the write.
        Dim dt_cf As TwiPonAppClass
        Dim dt_set As TwiPonAppClass

        Try
            ' Read before WriteXML_AppConf so dt_cf still reflects the old account when checked
            ' further down.
            dt_cf = Form3.ReadXML_AppConf()

            ' A fresh instance, so any field not assigned below (for example sound_fnm when wav is
            ' not chosen) keeps the value a new TwiPonAppClass has.
            dt_set = New TwiPonAppClass

            '入力データのセット
            dt_set.user_name = Me.txt_user.Text                     'アカウント－ユーザー名
            dt_set.user_pass = Me.txt_pass.Text                     'アカウント－パスワード

            ' Sound is stored as the string code "0", "1" or "2"; init_Proc converts it back with
            ' CDbl to pick the matching radio button.
            If Me.RadioSound_No.Checked Then
                dt_set.sound = CStr(0)        '着信音－着信音なし
            ElseIf Me.RadioSound_Beep.Checked Then
                dt_set.sound = CStr(1)      '着信音－ビープ音
            ElseIf Me.RadioSound_wave.Checked Then
                dt_set.sound = CStr(2)      '着信音－wav形式
                ' SelectedIndex is -1 when no file is chosen; returning here means nothing is
                ' written and the dialog stays open.
                If Me.ComboBox1.SelectedIndex < 0 Then
                    MsgBox("WAVE形式ファイルを選択して下さい。")
                    Exit Sub
                Else
                    dt_set.sound_fnm = Me.ComboBox1.SelectedItem.ToString    'wav形式－ファイル名
                End If
            End If

            ' Flags are saved as "1" or "0"; init_Proc treats any non-zero value as checked.
            If Me.check_log.Checked Then
                dt_set.log_opt = CStr(1)   'その他－ログ出力
            Else
                dt_set.log_opt = CStr(0)    'その他－ログ出力
            End If

            If Me.check_noti.Checked Then
                dt_set.notify_opt = CStr(1)   '表示－通知バルーン
            Else
                dt_set.notify_opt = CStr(0)    '表示－通知バルーン
            End If

            If Me.check_AutoW.Checked Then
                dt_set.cellAuto_opt = CStr(1)   '表示 - 行高さ
            Else
                dt_set.cellAuto_opt = CStr(0)    '表示 - 行高さ
            End If

            ' Copied as typed; the Validating handler keeps it numeric and within 50 to 200 when
            ' focus leaves the box.
            dt_set.font_rHeight = Me.txt_font_rHeight.Text          '表示－フォント－行高さ
            ' Size and family come from the sample label, not from txt_font_size, so the font
            ' picked in the font dialog is what gets saved; a 9-point label stores "9".
            dt_set.font_Size = CStr(Me.lbl_font_dmy.Font.Size)  'フォント
            dt_set.font_family = Me.lbl_font_dmy.Font.FontFamily.Name   'フォント

            '色について（RGD値をセット）
            '背景色の色成分
            dt_set.font_BackColor_R = CStr(Me.pnl_Color.BackColor.R)
            ' Each component is saved as a 0–255 string, e.g. an orange panel gives "255", "128",
            ' "0"; init_Proc rebuilds the colour from these.
            dt_set.font_BackColor_G = CStr(Me.pnl_Color.BackColor.G)
            dt_set.font_BackColor_B = CStr(Me.pnl_Color.BackColor.B)
            '文字色の色成分
            dt_set.font_ForeColor_R = CStr(Me.pnl_ForeColor.BackColor.R)
            dt_set.font_ForeColor_G = CStr(Me.pnl_ForeColor.BackColor.G)
            dt_set.font_ForeColor_B = CStr(Me.pnl_ForeColor.BackColor.B)

            'XMLへ書き込み
            Form3.WriteXML_AppConf(dt_set)

            Me.Close()

            ' 0 takes the first-run path to frm_Start; any other value resumes Form3.
            If frm_Main.NUM_Stat = 0 Then
                frm_Start.Show()
            Else
                ' Reloaded so Form3 works with the settings just written rather than its earlier
                ' copy.
                Form3.DT_Config = Form3.ReadXML_AppConf()
                Form3.Timer1.Enabled = True 'タイマー
                Form3.Show()

                ' DispProc runs only when the user name or password changed; e.g. same name with a
                ' new password still calls it, identical credentials skip it.
                If dt_cf.user_name = dt_set.user_name Then
                    If dt_cf.user_pass = dt_set.user_pass Then
                    Else
                        Form3.DispProc()
                    End If
                Else
                    Form3.DispProc()
                End If

                '画面上のグリッドラインへセット
                Form3.Disp_GridView()

            End If

        Catch ex As Exception
            ' If an error occurs before Me.Close, the dialog stays open with the user's input
            ' intact.
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Public and rethrowing, so the caller decides how to report failures. The wav list must be
    ''' built before the saved file name is selected, otherwise there is no item to match.
    ''' </summary>
    Public Sub init_Proc()

        Dim dt_cf As TwiPonAppClass
        Dim s_fnm() As String
        Dim sFn As String
        Dim sFn_chk As Object
        Dim ds_to As String
        Dim ds_lo As String
        Dim ds_no As String
        Dim bkColor As Color
        Dim fwColor As Color

        Try

            ' ".\" is the process's current working directory, and only files directly in it are
            ' listed.
            s_fnm = System.IO.Directory.GetFiles(".\")  'フォルダ直下にあるファイルの一覧
            '拡張子(.wav)のみコンボボックスのアイテムに登録
            For Each sFn In s_fnm       'ファイル一覧を検索
                sFn_chk = System.IO.Path.GetExtension(sFn)      '拡張部のみ取得
                ' LCase makes the match case-insensitive, so "ALERT.WAV" is included; only the
                ' bare file name is added, matching what btn_ok_Click saves as sound_fnm.
                If LCase(sFn_chk) = ".wav" Then
                    sFn = System.IO.Path.GetFileName(sFn)
                    ComboBox1.Items.Add(sFn)
                End If
            Next

            dt_cf = Form3.ReadXML_AppConf()
            txt_user.Text = dt_cf.user_name
            txt_pass.Text = dt_cf.user_pass

            '着信音選択
            ds_to = dt_cf.sound
            ' Codes other than 0, 1 or 2 leave all radio buttons as they are; an empty or
            ' non-numeric value throws and stops the rest of the restore.
            Select Case CDbl(ds_to)
                Case 0     '着信音無し
                    Me.RadioSound_No.Checked = True
                Case 1     'ビープ音
                    Me.RadioSound_Beep.Checked = True
                Case 2     'wav形式
                    Me.RadioSound_wave.Checked = True
                    ' Selection works only if the saved name equals one of the entries added
                    ' above.
                    Me.ComboBox1.SelectedItem = dt_cf.sound_fnm
            End Select

            'その他
            ds_lo = dt_cf.log_opt
            ' Any non-zero value, not only 1, checks the box.
            If CDbl(ds_lo) = 0 Then
                Me.check_log.Checked = False
            Else
                Me.check_log.Checked = True
            End If

            '表示 - 通知バルーン
            ds_no = dt_cf.notify_opt
            If CDbl(ds_no) = 0 Then
                Me.check_noti.Checked = False
            Else
                Me.check_noti.Checked = True
            End If

            '表示 - 行高さ自動調整
            ds_no = dt_cf.cellAuto_opt
            If CDbl(ds_no) = 0 Then
                Me.check_AutoW.Checked = False
            Else
                Me.check_AutoW.Checked = True
            End If

            '表示
            '行高さ...
            Me.txt_font_rHeight.Text = dt_cf.font_rHeight

            'フォント
            If dt_cf.font_Size <> String.Empty Then Me.lbl_font_dmy.Font = New System.Drawing.Font(dt_cf.font_family, CSng(dt_cf.font_Size))
            ' The label font is rebuilt only when a size is stored; the size text is shown as
            ' saved.
            Me.txt_font_size.Text = dt_cf.font_Size

            '背景色，文字色の色変換
            If dt_cf.font_BackColor_R <> String.Empty And dt_cf.font_BackColor_G <> String.Empty _
                                                        And dt_cf.font_BackColor_B <> String.Empty Then
                ' RGB packs R + G*256 + B*65536, the OLE layout FromOle expects; e.g. 255, 128, 0
                ' gives 33023. The panel keeps its existing colour unless all three parts are
                ' present.
                bkColor = System.Drawing.ColorTranslator.FromOle(RGB(CInt(dt_cf.font_BackColor_R), _
                                                                    CInt(dt_cf.font_BackColor_G), _
                                                                    CInt(dt_cf.font_BackColor_B)))
                pnl_Color.BackColor = bkColor
            End If
            If dt_cf.font_ForeColor_R <> String.Empty And dt_cf.font_ForeColor_G <> String.Empty _
                                                        And dt_cf.font_ForeColor_B <> String.Empty Then
                fwColor = System.Drawing.ColorTranslator.FromOle(RGB(CInt(dt_cf.font_ForeColor_R), _
                                                                    CInt(dt_cf.font_ForeColor_G), _
                                                                    CInt(dt_cf.font_ForeColor_B)))
                pnl_ForeColor.BackColor = fwColor
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    '==============================================================================
    '   機能：
    '       初期設定画面 - ロード
    '   引数：
    '       ByVal sender As System.Object, ByVal e As System.EventArgs
    '   戻り値：
    '       なし
    '==============================================================================
    Private Sub frm_Set_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            'ページタイトルをセット
            Me.Text = CStr(Form3.PAGE_TITLE)
            ' Called after the title is set; an exception from init_Proc ends in the message box
            ' below, leaving controls partly filled.
            init_Proc()

        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try

    End Sub

    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click

        ' Here 1 resumes Form3 without saving; any other value quits the application, whereas
        ' btn_ok_Click tests for 0.
        If frm_Main.NUM_Stat = 1 Then
            Form3.Timer1.Enabled = True
            Form3.Show()
            Me.Close()
        Else
            System.Windows.Forms.Application.Exit()
        End If
    End Sub

    ''' <summary>
    ''' The file list is usable only for the wav option; the other two sound handlers disable it.
    ''' </summary>
    Private Sub RadioSound_wave_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioSound_wave.CheckedChanged
        If Me.RadioSound_wave.Checked = True Then
            Me.ComboBox1.Enabled = True
        End If
    End Sub

    Private Sub RadioSound_No_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioSound_No.CheckedChanged
        If Me.RadioSound_No.Checked = True Then
            Me.ComboBox1.Enabled = False
        End If
    End Sub

    Private Sub RadioSound_Beep_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioSound_Beep.CheckedChanged
        If Me.RadioSound_Beep.Checked = True Then
            Me.ComboBox1.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Setting e.Cancel keeps focus in the box until the value is valid. IsNumeric is checked first
    ''' so CInt cannot fail; CInt rounds, so "49.6" becomes 50 and passes.
    ''' </summary>
    Private Sub txt_font_rHeight_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_font_rHeight.Validating
        '「行高さ」の値チェック（数値以外）
        If Not IsNumeric(Me.txt_font_rHeight.Text) Then
            e.Cancel = True
            MessageBox.Show("数値以外が入力されています。")
        ElseIf CInt(Me.txt_font_rHeight.Text) < 50 Or CInt(Me.txt_font_rHeight.Text) > 200 Then    '「行高さ」の値チェック（数値範囲）
            e.Cancel = True
            MessageBox.Show("高さは、50以上、200以内の範囲を指定下さい。")
        End If

    End Sub

    ''' <summary>
    ''' Same pattern as the row-height check, with a 6 to 30 range.
    ''' </summary>
    Private Sub txt_font_size_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_font_size.Validating
        'フォントのサイズチェック（数値以外）
        If Not IsNumeric(Me.txt_font_size.Text) Then
            e.Cancel = True
            MessageBox.Show("数値以外が入力されています。")
        ElseIf CInt(Me.txt_font_size.Text) < 6 Or CInt(Me.txt_font_size.Text) > 30 Then    'フォントのサイズチェック（数値範囲）
            e.Cancel = True
            MessageBox.Show("高さは、6以上、30以内の範囲を指定下さい。")
        End If

    End Sub

    ''' <summary>
    ''' Restores display settings to the values a new TwiPonAppClass holds, only in the controls;
    ''' nothing is saved until OK.
    ''' </summary>
    Private Sub btn_font_init_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_font_init.Click

        Dim dt_set As TwiPonAppClass
        Dim dt_cf As TwiPonAppClass
        Dim bkColor As Color
        Dim fwColor As Color

        Try
            dt_set = New TwiPonAppClass     'configデータ
            dt_cf = Form3.ReadXML_AppConf() 'configデータを返却

            Me.txt_font_rHeight.Text = dt_set.font_rHeight      '行高さ
            ' CInt rounds the default size to a whole number before building the font.
            Me.lbl_font_dmy.Font = New System.Drawing.Font(dt_set.font_family, CInt(dt_set.font_Size))  'フォント

            '背景色
            bkColor = System.Drawing.ColorTranslator.FromOle(RGB(CInt(dt_set.font_BackColor_R), _
                                                                 CInt(dt_set.font_BackColor_G), _
                                                                 CInt(dt_set.font_BackColor_B)))
            pnl_Color.BackColor = bkColor
            '文字色
            fwColor = System.Drawing.ColorTranslator.FromOle(RGB(CInt(dt_set.font_ForeColor_R), _
                                                                 CInt(dt_set.font_ForeColor_G), _
                                                                 CInt(dt_set.font_ForeColor_B)))
            pnl_ForeColor.BackColor = fwColor

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' The dialog opens on the current background colour; the panel changes only when the user
    ''' confirms with OK.
    ''' </summary>
    Private Sub btn_Color_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Color.Click

        Dim ColorDialog As Object
        Dim dt_cf As TwiPonAppClass

        Try
            ColorDialog = ColorBuild(0)
            dt_cf = Form3.ReadXML_AppConf()

            If ColorDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                pnl_Color.BackColor = ColorDialog.Color
            End If

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' typ 0 seeds the dialog with the background panel colour, any other value with the text
    ''' colour panel; the caller shows the dialog.
    ''' </summary>
    Private Function ColorBuild(ByVal typ As Integer) As ColorDialog
        Dim ColorDialog As New ColorDialog

        Try

            If typ = 0 Then
                ColorDialog.Color = pnl_Color.BackColor

            Else
                ColorDialog.Color = pnl_ForeColor.BackColor
            End If

            ColorDialog.FullOpen = True     'カスタムカラーを最初から開く
            ColorDialog.AnyColor = True     'すべての色選択をOK
            ColorDialog.SolidColorOnly = True   '単色のみOK
            '色選択ダイアログの初期表示
            ColorDialog.CustomColors = New Integer() {8405247, 16744512, 8453952, 4227327}
            ColorDialog.ShowHelp = True     'ヘルプボタン表示

            Return ColorDialog

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Same flow as btn_Color_Click, but for the text colour panel.
    ''' </summary>
    Private Sub btn_ForeColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ForeColor.Click
        Dim ColorDialog As Object
        Dim dt_cf As TwiPonAppClass

        Try
            ColorDialog = ColorBuild(1)
            dt_cf = Form3.ReadXML_AppConf()

            If ColorDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                pnl_ForeColor.BackColor = ColorDialog.Color
            End If

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    '==============================================================================
    '   機能：
    '       初期設定画面-フォントボタンクリック（フォント選択）
    '   引数：
    '       ByVal sender As System.Object, ByVal e As System.EventArgs
    '   戻り値：
    '       なし
    '==============================================================================
    Private Sub btn_Font_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Font.Click

        Try
            ' Seeded with the sample label font so the dialog opens on the current choice.
            FontDialog1.Font = Me.lbl_font_dmy.Font
            '実在しないフォントを選択時にエラーを表示 Trueの場合
            FontDialog1.FontMustExist = True
            '垂直フォントを含めるか否か Falseの場合，含めない
            FontDialog1.AllowVerticalFonts = False
            '色の選択コントロールを表示するかどうか Falseの場合，しない
            FontDialog1.ShowColor = False
            '取り消し線などの編集コントロールを表示するか Trueの場合，表示
            FontDialog1.ShowEffects = False
            '固定ピッチフォントのみを選択するかどうか Falseの場合，比例ピッチフォントも含める
            FontDialog1.FixedPitchOnly = False
            '実行環境においてベクター フォントを選択可能にするかどうか Trueの場合，選択可能
            FontDialog1.AllowVectorFonts = True

            'フォント選択
            If FontDialog1.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
                ' Any result other than Cancel applies the font to the sample label, which
                ' btn_ok_Click later reads.
                Me.lbl_font_dmy.Font = FontDialog1.Font
            End If

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

End Class
