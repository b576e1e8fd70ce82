' Keeps a timeline window that polls for new posts, shows them in DataGridView1 with each author's
' picture, and hides itself to the tray icon when closed. Form3_Load checks the limits in the
' configuration and calls InitProc, which builds DT_Twit's columns and primary key before the
' first refresh. Each refresh, whether from InitProc or Timer1_Tick, runs DispProc: ReadTweet
' parses frm_Main's JSON response in JsonRead02, merges it into a copy of DT_Twit through
' DataMerge_Json02 and AddDt_byRow (which count new rows and download pictures), sorts by id and
' trims to NUM_MAX_Count. Disp_GridView then rebinds the grid and loads pictures from the image
' folder. Reply, retweet and tweet pause Timer1, disable the form and open frm_tweet.
Imports TwiPonBoxFW

Public Class Form3
    ''' <summary>
    ''' Each member's name, through ToString, is the column name shared by DT_Twit and
    ''' DataGridView1; image exists only in the grid, and InitProc gives source and user_name no
    ''' DataTable column.
    ''' </summary>
    Enum GridColumns
        image = 0
        id = 1
        text = 2
        source = 3
        created_at = 4
        user_id = 5
        user_screen_name = 6
        user_name = 7
        user_profile_image_url = 8
        text_02 = 9
    End Enum

    Public PAGE_TITLE = "TwiPonBox"
    ''' <summary>
    ''' Check_Load replaces this with NUM_DATA_MAX_REC, accepted only within
    ''' NUM_MAX_Count_min..NUM_MAX_Count_max inclusive; ReadTweet keeps at most this many rows.
    ''' </summary>
    Private NUM_MAX_Count As Integer = 10       'データ取得件数
    Private NUM_MAX_Count_min As Integer = 20
    Private NUM_MAX_Count_max As Integer = 200
    ''' <summary>
    ''' Bounds in seconds for NUM_NEXT_INTERNAL; Check_Load multiplies the accepted value by 1000
    ''' for Timer1's millisecond interval.
    ''' </summary>
    Private NUM_NEXT_INTERNAL_min As Integer = 90
    Private NUM_NEXT_INTERNAL_max As Integer = 300
    Private NUM_ColWidth_image As Integer = 60
    ''' <summary>
    ''' Reset by DispProc and raised by AddDt_byRow once per row whose id was not already in
    ''' DT_Twit; InitProc and Timer1_Tick read it to decide on sound, balloon and status text.
    ''' </summary>
    Public NUM_Count_Add As Integer = 0
    Private STR_SAVE_PATH_IMG As String
    ''' <summary>
    ''' AddDt_byRow overwrites this for each row it adds, so after a refresh it holds the last added
    ''' post.
    ''' </summary>
    Private STR_Balloon_Text As String
    Private STR_Balloon_Title As String = "新着ツイートがあります。"

    ''' <summary>
    ''' Replaced as a whole by ReadTweet each refresh; its id primary key makes a second row with
    ''' the same id fail to add, which is how repeats are filtered out.
    ''' </summary>
    Public DT_Twit As New DataTable
    Public DT_Config As TwiPonBoxFW.Type.TwiPonAppClass      ' 環境設定データ


    ''' <summary>
    ''' Reloads the settings file on every redraw, so color and font changes saved elsewhere show at
    ''' the next refresh that has new rows. RGB packs the three components as 0x00BBGGRR, the OLE
    ''' color layout that ColorTranslator.FromOle expects.
    ''' </summary>
    Public Sub Disp_GridView()
        Try
            ' ﾌｫﾝﾄ設定
            Const STR_key_ImageColumn As String = "image"
            DT_Config = ReadXML_AppConf()
            ' A color is applied only when all three components are non-empty; otherwise the
            ' current color stays.
            If DT_Config.font_BackColor_R <> String.Empty And DT_Config.font_BackColor_G <> String.Empty And DT_Config.font_BackColor_B <> String.Empty Then
                Dim bc As Color = System.Drawing.ColorTranslator.FromOle(RGB(DT_Config.font_BackColor_R, DT_Config.font_BackColor_G, DT_Config.font_BackColor_B))
                Me.BackColor = bc
                Me.DataGridView1.DefaultCellStyle.BackColor = bc
            End If
            If DT_Config.font_ForeColor_R <> String.Empty And DT_Config.font_ForeColor_G <> String.Empty And DT_Config.font_ForeColor_B <> String.Empty Then
                Dim fc As Color = System.Drawing.ColorTranslator.FromOle(RGB(DT_Config.font_ForeColor_R, DT_Config.font_ForeColor_G, DT_Config.font_ForeColor_B))
                Me.DataGridView1.DefaultCellStyle.ForeColor = fc
            End If
            If Not (DT_Config.font_Size = String.Empty Or DT_Config.font_Size = "" Or DT_Config.font_family = "") Then
                ' CSng throws on a non-numeric size, which ends the whole redraw.
                Me.DataGridView1.DefaultCellStyle.Font = _
                New Font(DT_Config.font_family, CSng(DT_Config.font_Size))
            End If

            ' DataGrid設定
            Dim DT As New DataTable
            DT.Clear()
            ' The previous redraw's pictures are released before their rows go.
            For Each row As DataGridViewRow In Me.DataGridView1.Rows()
                If TypeOf row.Cells(STR_key_ImageColumn).Value Is Image Then row.Cells(STR_key_ImageColumn).Value.Dispose()
            Next
            ' Binding an empty table drops the rows and generated columns that came from DT_Twit;
            ' the unbound image column survives that, so it is removed by name next.
            Me.DataGridView1.DataSource = DT
            ' Remove throws when no column has this name. InitProc adds "image" so the first
            ' redraw has one to remove.
            Me.DataGridView1.Columns.Remove(STR_key_ImageColumn)
            ' Blocks the UI thread for 200 ms on every redraw.
            Threading.Thread.Sleep(200)



            ' The image column is recreated unbound on each redraw, so its cells are empty until
            ' the picture loop below fills them.
            Dim IconColumn As New DataGridViewImageColumn
            IconColumn.Name = STR_key_ImageColumn
            IconColumn.ValuesAreIcons = False
            Me.DataGridView1.Columns.Add(IconColumn)

            ' Binding generates one grid column per DT_Twit column with the same name, which every
            ' GridColumns lookup below depends on.
            Me.DataGridView1.DataSource = Me.DT_Twit
            DataGridView1.Columns(GridColumns.image.ToString).Width = NUM_ColWidth_image
            ' For example, a grid 768 wide gives a text column 768 - (60 + 30) = 678 wide.
            DataGridView1.Columns(GridColumns.text.ToString).Width = DataGridView1.Width - (NUM_ColWidth_image + 30)
            DataGridView1.Columns(GridColumns.text.ToString).DefaultCellStyle.WrapMode = DataGridViewTriState.True
            DataGridView1.Columns(GridColumns.text.ToString).DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopLeft

            ' Each picture is read from a file named by the user id in STR_SAVE_PATH_IMG; if that
            ' file is missing, Image.FromFile throws and the rest of the redraw is skipped.
            For Each row As DataGridViewRow In Me.DataGridView1.Rows()
                Dim UserId As String = row.Cells(GridColumns.user_id.ToString).Value
                Dim oImage As Image = Image.FromFile(IO.Path.Combine(STR_SAVE_PATH_IMG, UserId))
                ' The 48x48 Bitmap is a separate copy, so the grid keeps no link to the file.
                Dim someBm As New Bitmap(oImage, 48, 48)
                ' Releasing the file's image lets DownloadImage replace the file later.
                oImage.Dispose()
                row.Cells(GridColumns.image.ToString).Value = someBm
            Next

            ' ContextMenu設定
            Dim i As Integer = 0
            For Each row As DataGridViewRow In Me.DataGridView1.Rows()
                DataGridView1.Item(GridColumns.text.ToString, i).ContextMenuStrip = Me.ContextMenuStrip2
                DataGridView1.Item(GridColumns.text.ToString, i).ToolTipText = "右クリックで返信等ができます。"
                i = i + 1
            Next

            ' 列非表示
            DataGridView1.Columns(GridColumns.id.ToString).Visible = False
            DataGridView1.Columns(GridColumns.user_id.ToString).Visible = False
            DataGridView1.Columns(GridColumns.user_screen_name.ToString).Visible = False
            DataGridView1.Columns(GridColumns.text_02.ToString).Visible = False
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Clears the balloon text and added count before reading, so both describe only this refresh.
    ''' </summary>
    Public Sub DispProc()
        Try
            WriteLog02(AppUtilities.GetConfig("Log"), "DispProc() :" & System.DateTime.Now.ToString)
            STR_Balloon_Text = ""
            NUM_Count_Add = 0
            Call ReadTweet()
            ' With no new rows the grid is not redrawn and the status label is not touched;
            ' Timer1_Tick sets the label itself in that case.
            If NUM_Count_Add < 1 Then Exit Sub

            Call Disp_GridView()
            ToolStripStatusLabel1.Text = "Last Update: " & System.DateTime.Now.ToString("MM/dd HH:mm")
            WriteLog02(AppUtilities.GetConfig("Log"), "#_DispProc()_End: " & System.DateTime.Now.ToString)
        Catch ex As Exception
            WriteLog02(AppUtilities.GetConfig("ErrorLog"), "[ERROR] " & ex.ToString)
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' FileMode.Create truncates any existing file, so the whole settings object replaces the
    ''' previous contents.
    ''' </summary>
    Public Sub WriteXML_AppConf(ByVal cls As TwiPonBoxFW.Type.TwiPonAppClass)
        Try
            Dim fileName As String = AppConst.STR_FNM_Conf
            Dim xs As New System.Xml.Serialization.XmlSerializer(GetType(TwiPonBoxFW.Type.TwiPonAppClass))
            Dim fs As New System.IO.FileStream(fileName, _
                IO.FileMode.Create)
            xs.Serialize(fs, cls)
            fs.Close()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' FileMode.Open throws when the settings file does not exist; returning inside Using still
    ''' closes the stream.
    ''' </summary>
    Public Function ReadXML_AppConf() As TwiPonBoxFW.Type.TwiPonAppClass
        Try
            Dim fileName As String = AppConst.STR_FNM_Conf
            Dim xs As New System.Xml.Serialization.XmlSerializer(GetType(TwiPonBoxFW.Type.TwiPonAppClass))
            Using fs As New System.IO.FileStream(fileName, IO.FileMode.Open)
                Dim obj As TwiPonBoxFW.Type.TwiPonAppClass = DirectCast(xs.Deserialize(fs), TwiPonBoxFW.Type.TwiPonAppClass)
                Return obj
            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Sub Set_Message_FormStart(ByVal str As String)
        frm_Start.lbl_msg.Text = str
    End Sub


    ''' <summary>
    ''' GetConfig values are converted implicitly to Integer, so a non-numeric setting throws here
    ''' and Form3_Load shows the exception instead of starting.
    ''' </summary>
    Private Function Check_Load() As Boolean
        Try
            'Config？
            NUM_MAX_Count = AppUtilities.GetConfig("NUM_DATA_MAX_REC")

            ' Both ends are inclusive: 20 and 200 pass, 19 or 201 shows the message and stops
            ' startup.
            If NUM_MAX_Count < NUM_MAX_Count_min Or NUM_MAX_Count > NUM_MAX_Count_max Then
                MsgBox(AppUtilities.GetConfig("MSG_ERROR_001"))
                Return False
            End If

            Dim NextInternal As Integer = AppUtilities.GetConfig("NUM_NEXT_INTERNAL")

            If NextInternal < NUM_NEXT_INTERNAL_min Or NextInternal > NUM_NEXT_INTERNAL_max Then
                MsgBox(AppUtilities.GetConfig("MSG_ERROR_002"))
                Return False
            End If

            ' For example, 120 seconds becomes an interval of 120000 ms.
            NextInternal = NextInternal * 1000
            Me.Timer1.Interval = NextInternal
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Runs once from Form3_Load. The settings come first because cellAuto_opt and log_opt are read
    ''' later; the image column, DT_Twit's schema and the image folder must exist before the first
    ''' DispProc.
    ''' </summary>
    Public Sub InitProc()
        Try
            DT_Config = ReadXML_AppConf()

            Call Set_Message_FormStart(AppUtilities.GetConfig("MSG_S001"))

            ' A Windows Forms timer raises Tick through the message loop, so no tick can run until
            ' Load has returned.
            Timer1.Enabled = True

            ' イメージ作成
            Dim di As New System.IO.DirectoryInfo(AppUtilities.GetConfig("image_path"))
            If Not di.Exists Then
                di.Create()
            End If
            STR_SAVE_PATH_IMG = AppUtilities.GetConfig("image_path")

            ' DataGrid設定
            Me.DataGridView1.ColumnHeadersVisible = False '全体の列ヘッダー非表示
            Me.DataGridView1.RowHeadersVisible = False '全体の行ヘッダー非表示
            Me.DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect '全体の行選択
            Me.DataGridView1.ReadOnly = True '全体の編集不可
            Me.DataGridView1.AllowUserToAddRows = False 'ユーザーの行追加禁止
            Me.DataGridView1.MultiSelect = False '単一行選択のみ
            'RowSizeをセル高さから自動設定とする。
            If DT_Config.cellAuto_opt = 1 Then
                Me.DataGridView1.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
            Else
                Me.DataGridView1.RowTemplate.Height = 90
            End If

            '画像列追加
            Dim IconColumn As New DataGridViewImageColumn
            IconColumn.Name = "image"
            IconColumn.ValuesAreIcons = False
            Me.DataGridView1.Columns.Add(IconColumn)

            ' ToolTip
            ToolTip1 = New ToolTip(Me.components) With _
            {
                .InitialDelay = 200,
                .ReshowDelay = 200,
                .AutoPopDelay = 10000,
                .ShowAlways = True
            }
            ' ToolTipの設定を行う()
            ToolTip1.SetToolTip(Me.btn_tweet, "つぶやく。[F4]")
            ToolTip1.SetToolTip(Me.btn_reply, "Replyします。[F5]")
            ToolTip1.SetToolTip(Me.btn_RT, "Retweetします。[F6]")


            ' Datatable設定
            DT_Twit.Columns.Add(New DataColumn(GridColumns.id.ToString, System.Type.GetType("System.Int64")))
            DT_Twit.Columns.Add(New DataColumn(GridColumns.text.ToString, System.Type.GetType("System.String")))
            DT_Twit.Columns.Add(New DataColumn(GridColumns.user_id.ToString, System.Type.GetType("System.String")))
            DT_Twit.Columns.Add(New DataColumn(GridColumns.text_02.ToString, System.Type.GetType("System.String")))
            DT_Twit.Columns.Add(New DataColumn(GridColumns.user_screen_name.ToString, System.Type.GetType("System.String")))
            DT_Twit.Columns.Add(New DataColumn(GridColumns.user_profile_image_url.ToString, System.Type.GetType("System.String")))
            DT_Twit.Columns.Add(New DataColumn(GridColumns.created_at.ToString, System.Type.GetType("System.String")))
            DT_Twit.PrimaryKey = New DataColumn() {DT_Twit.Columns(GridColumns.id.ToString)}

            Call ComUtil.DeleteFile_forDir(STR_SAVE_PATH_IMG)


            Call DispProc()


            'Twitter情報取得

            If NUM_Count_Add > 0 Then
                ' sound 1 beeps, 2 plays sound_fnm, any other value is silent.
                If DT_Config.sound = 1 Then Beep()
                If DT_Config.sound = 2 Then ComUtil.PlaySound(DT_Config.sound_fnm)
                Me.ToolStripStatusLabel1.Text = Me.ToolStripStatusLabel1.Text & " /新着：" & NUM_Count_Add & "件"
            End If
            Me.Text = PAGE_TITLE & " :" & DT_Config.user_name

            ' ReadTweet calls frm_Main.ReadTweet only when this is 1, so the refresh inside
            ' InitProc parses whatever frm_Main.STR_HTTP_Res already holds.
            frm_Main.NUM_Stat = 1

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Expects a JSON array of post objects; JavaScriptSerializer gives dictionaries that are
    ''' indexed late-bound. Clone copies DT_Twit's schema and key but no rows, so a response listing
    ''' one id twice fails at Rows.Add and is logged and rethrown.
    ''' </summary>
    Private Function JsonRead02(ByVal s As String) As DataTable
        Try
            Dim retDt As New DataTable
            Dim NewRow As DataRow
            retDt = DT_Twit.Clone

            Dim jss As New System.Web.Script.Serialization.JavaScriptSerializer()
            ' A response that is not a JSON array fails inside the loop below and reaches the
            ' outer Catch.
            Dim Data = jss.DeserializeObject(s)
            For Each row In Data
                Dim uid As String = row("user")("id")
                Dim uname As String = row("user")("name")
                Dim ImageUrl As String = row("user")("profile_image_url")
                Dim ScreenName = row("user")("screen_name")
                Dim tweet As String = row("text")
                Dim created_at As String = row("created_at")
                ' If the time cannot be converted, the raw created_at string is kept.
                Try
                    Dim c As DateTime = ComUtil.ConvGMT_ToDatetime(created_at)
                    created_at = c.ToString("MM/dd HH:mm")
                Catch ex As Exception
                End Try

                Dim strSource As String = row("source")
                ' If the source cannot be converted, the raw value is kept without the "from "
                ' prefix.
                Try
                    strSource = ComUtil.Get_SourceStr(strSource)
                    strSource = "from " & strSource
                Catch ex As Exception
                End Try

                NewRow = retDt.NewRow
                NewRow(GridColumns.id.ToString) = row("id")
                ' For example, screen name sn, name N and text hi give "sn: hi", a newline, "●N,
                ' MM/dd HH:mm, from ..." and a closing newline.
                NewRow(GridColumns.text.ToString) = ScreenName & ": " & tweet
                NewRow(GridColumns.text.ToString) += vbCrLf & "●" & uname & ", " & created_at & ", " & strSource & vbCrLf
                ' At or below the minimum font size, an extra blank line is appended to each row. An
                ' empty size, which Disp_GridView leaves at the grid's default, adds none.
                If DT_Config.font_Size <> String.Empty AndAlso CSng(DT_Config.font_Size) <= AppConst.NUM_Min_font_Size Then
                    NewRow(GridColumns.text.ToString) += vbCrLf
                End If
                ' text_02 keeps the bare post text, which Retweet_Proc quotes.
                NewRow(GridColumns.text_02.ToString) = tweet
                NewRow(GridColumns.user_id.ToString) = uid
                NewRow(GridColumns.user_screen_name.ToString) = ScreenName
                NewRow(GridColumns.user_profile_image_url.ToString) = ImageUrl
                NewRow(GridColumns.created_at.ToString) = created_at
                retDt.Rows.Add(NewRow)


            Next
            Return retDt
        Catch ex As Exception
            WriteLog02(AppUtilities.GetConfig("ErrorLog"), "[ERROR] " & ex.ToString)
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Returns False whenever Rows.Add throws, for example when the id is already in dt or the row
    ''' belongs to another table.
    ''' </summary>
    Private Function IsRowAdd_forId(ByVal row As DataRow, ByVal dt As DataTable) As Boolean
        Try
            dt.Rows.Add(row)
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Starts from a copy of DT_Twit, so existing rows and the id key are present; each parsed row
    ''' is rebuilt in that copy and handed to AddDt_byRow, which rejects ids already shown.
    ''' </summary>
    Private Function DataMerge_Json02(ByVal dt As DataTable) As DataTable
        Try
            Dim retDt As DataTable
            retDt = DT_Twit.Copy
            For Each OldRow As DataRow In dt.Rows
                ' 旧データログ
                Dim uid As String
                Dim sName As Object
                Dim ImageUrl As String
                Dim Tx As String
                uid = CType(OldRow(GridColumns.user_id.ToString), String)
                ImageUrl = CType(OldRow(GridColumns.user_profile_image_url.ToString), String)
                sName = OldRow(GridColumns.user_screen_name.ToString)
                Tx = CType(OldRow(GridColumns.text.ToString), String)

                Dim NewRow As DataRow = retDt.NewRow
                NewRow.Item(GridColumns.id.ToString) = OldRow.Item(GridColumns.id.ToString)
                NewRow.Item(GridColumns.text.ToString) = Tx
                NewRow.Item(GridColumns.text_02.ToString) = OldRow.Item(GridColumns.text_02.ToString)
                NewRow.Item(GridColumns.user_id.ToString) = uid
                NewRow.Item(GridColumns.user_screen_name.ToString) = sName
                NewRow.Item(GridColumns.user_profile_image_url.ToString) = OldRow(GridColumns.user_profile_image_url.ToString)

                ' Any error while adding one row skips only that row.
                Try
                    retDt = AddDt_byRow(retDt, NewRow)  ' ByRow To DataTable
                Catch ex As Exception

                    Exit Try
                End Try
            Next
            Return retDt
        Catch ex As Exception
            WriteLog02(AppUtilities.GetConfig("ErrorLog"), "[ERROR] " & ex.ToString)
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' A failed add (usually a repeated id) returns dt unchanged, with no count and no download. A
    ''' successful add counts the row, sets the balloon text and fetches the picture; a download
    ''' error is only logged, so the row stays.
    ''' </summary>
    Private Function AddDt_byRow(ByVal dt As DataTable, ByVal row As DataRow) As DataTable
        Try
            Try
                dt.Rows.Add(row)
                STR_Balloon_Text = row(GridColumns.user_screen_name.ToString) & vbCrLf & row(GridColumns.text_02.ToString)
                NUM_Count_Add += 1
            Catch ex As Exception
                Return dt
            End Try
            Try
                Call DownloadImage(row(GridColumns.user_profile_image_url.ToString), row(GridColumns.user_id.ToString))
            Catch ex As Exception
                WriteLog02(AppUtilities.GetConfig("ErrorLog"), "[ERROR] " & ex.ToString)
            End Try
            Return dt
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' For example, 15 shown rows plus 10 new ones with a limit of 20 give 25 rows sorted newest id
    ''' first, and the 5 lowest ids are dropped. NUM_Count_Add was counted before this cut, so a new
    ''' row dropped here still counts.
    ''' </summary>
    Private Sub ReadTweet()
        Try
            If frm_Main.NUM_Stat = 1 Then frm_Main.ReadTweet()

            WriteLog02(AppUtilities.GetConfig("Log"), frm_Main.STR_HTTP_Res)
            Dim NewDt As System.Data.DataTable = JsonRead02(frm_Main.STR_HTTP_Res)
            Dim MgDt As System.Data.DataTable = DataMerge_Json02(NewDt)

            Dim SortDT As DataTable = ComUtil.SortDataTable(MgDt, GridColumns.id.ToString & " DESC")

            Dim retDt As New DataTable
            retDt = DT_Twit.Clone
            For Each row As DataRow In SortDT.Rows
                ' The loop visits every sorted row but imports only the first NUM_MAX_Count.
                If retDt.Rows.Count < NUM_MAX_Count Then
                    retDt.ImportRow(row)
                    WriteLog02(AppUtilities.GetConfig("Log"), CStr(row(GridColumns.id.ToString)) & "," & CStr(row(GridColumns.user_screen_name.ToString)))
                End If
            Next

            ' The grid stays bound to the old table until Disp_GridView rebinds it to this one.
            DT_Twit = retDt.Copy
            Exit Sub

        Catch ex As Exception
            WriteLog02(AppUtilities.GetConfig("ErrorLog"), "[ERROR] " & ex.ToString)
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Keeps one picture per user, named by the user id. A cached file is reused while its creation
    ''' time is later than now minus NUM_LIMIT_HH_IMAGE hours: with a limit of 24, a file made 3
    ''' hours ago is kept and one made 30 hours ago is deleted and downloaded again.
    ''' </summary>
    Public Sub DownloadImage(ByVal url As String, ByVal uid As String)
        Try
            Dim SavePath As String
            Dim DateCre As DateTime
            Dim DateNow As DateTime
            DateNow = Now()
            DateNow = DateNow.AddHours(-AppConst.NUM_LIMIT_HH_IMAGE)

            SavePath = IO.Path.Combine(STR_SAVE_PATH_IMG, uid)
            ' For a file that does not exist, GetCreationTime returns a fixed early time instead
            ' of throwing; the Exists check below decides either way.
            DateCre = System.IO.File.GetCreationTime(SavePath)

            If System.IO.File.Exists(SavePath) Then
                '作成日が指定日数以上前か調べる
                If DateNow < DateCre Then
                    ' Leaves the Try without downloading, keeping the cached picture.
                    Exit Try
                Else
                    ' 元ファイル削除
                    System.IO.File.Delete(SavePath)
                End If
            End If

            Dim request As System.Net.HttpWebRequest = _
                CType( _
                    System.Net.HttpWebRequest.Create(url), _
                    System.Net.HttpWebRequest _
                )


            Using response As System.Net.HttpWebResponse = _
                CType( _
                    request.GetResponse(), _
                    System.Net.HttpWebResponse _
                )


                Using stream As System.IO.Stream = response.GetResponseStream()

                    Using fs As New System.IO.FileStream( _
                        SavePath, _
                        System.IO.FileMode.Create, _
                        System.IO.FileAccess.Write _
                    )

                        Dim b As Integer
                        ' ReadByte returns -1 at end of stream; every other value fits a byte and
                        ' is copied one at a time.
                        While True
                            b = stream.ReadByte()
                            If b = -1 Then
                                Exit While
                            End If

                            fs.WriteByte(System.Convert.ToByte(b))
                        End While

                    End Using
                End Using
            End Using
        Catch ex As Exception
            ' AddDt_byRow catches this rethrow and logs it a second time.
            WriteLog02(AppUtilities.GetConfig("ErrorLog"), "[ERROR] " & ex.ToString)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' CurrentCell is Nothing when the grid has no rows, which throws here; the key handler ignores
    ''' that and the click handlers show it. The reply starts as "@" plus the screen name and a
    ''' space.
    ''' </summary>
    Public Sub Reply_Proc()
        'Reply
        If DataGridView1.CurrentCell.RowIndex >= 0 Then
            Me.Enabled = False
            Timer1.Enabled = False
            frm_tweet.lbl_title.Text = Me.DataGridView1.Item(GridColumns.user_screen_name.ToString, _
                                                             Me.DataGridView1.CurrentCell.RowIndex()).Value & " さんに返信します。"
            frm_tweet.txt_tweet.Text = "@" & Me.DataGridView1.Item(GridColumns.user_screen_name.ToString, _
                                                             Me.DataGridView1.CurrentCell.RowIndex()).Value & " "
            frm_tweet.Show()
        End If
    End Sub
    ''' <summary>
    ''' The retweet is built as "RT @" + screen name + ": " + the bare text from the hidden text_02
    ''' column + a space.
    ''' </summary>
    Public Sub Retweet_Proc()
        'Retweet
        If DataGridView1.CurrentCell.RowIndex >= 0 Then
            Me.Enabled = False
            Timer1.Enabled = False

            frm_tweet.lbl_title.Text = Me.DataGridView1.Item(GridColumns.user_screen_name.ToString, _
                                                             Me.DataGridView1.CurrentCell.RowIndex()).Value & " さんにRetweetします"
            frm_tweet.txt_tweet.Text = "RT @" & Me.DataGridView1.Item(GridColumns.user_screen_name.ToString, _
                                                             Me.DataGridView1.CurrentCell.RowIndex()).Value & ": "

            frm_tweet.txt_tweet.Text += Me.DataGridView1.Item(GridColumns.text_02.ToString, _
                                                             Me.DataGridView1.CurrentCell.RowIndex()).Value & " "

            frm_tweet.Show()
        End If
    End Sub

    ''' <summary>
    ''' Only a user close is cancelled and turned into hiding to the tray; Application.Exit raises a
    ''' different reason, so the exit menu items really close the form.
    ''' </summary>
    Private Sub Form3_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            'タイトルｽﾄｯﾌﾟや閉じるボタンを無効にする。
            e.Cancel = True 'クローズイベントを一旦キャンセル。
            Me.Visible = False
            Me.NotifyIcon1.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Form3_Load turns on KeyPreview, so F4, F5 and F6 reach this handler even while the grid has
    ''' focus; exceptions from them are ignored.
    ''' </summary>
    Private Sub Form3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Keys.F4 Then Tweet_Proc()
            If e.KeyCode = Keys.F5 Then Reply_Proc()
            If e.KeyCode = Keys.F6 Then Retweet_Proc()
        Catch ex As Exception
        End Try
    End Sub
    Private Sub Form3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ' UBound is the count minus one, so a single running copy gives 0 and any second copy
            ' gives 1 or more.
            If UBound(Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName)) > 0 Then

                MessageBox.Show("二重起動されました、終了します。", PAGE_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                NotifyIcon1.Visible = False
                Application.Exit() : Exit Sub

            End If

            ' Out-of-range settings end the program before InitProc, so neither the timer nor the
            ' grid is started.
            If Check_Load() = False Then
                NotifyIcon1.Visible = False
                Application.Exit()
                Exit Sub
            End If

            Call InitProc()
            Me.KeyPreview = True
        Catch ex As Exception
            ' An error during startup is shown, and the form stays open with whatever InitProc
            ' finished.
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' For example, a form 800 wide with the grid at X 10 gives a grid 800 - 35 = 765 wide and a
    ''' text column 765 - 90 = 675 wide.
    ''' </summary>
    Private Sub Form3_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        'Widthのマージン
        Dim MERGIN_W As Integer = 25
        Dim MERGIN_H As Integer = 60
        DataGridView1.Width = Me.Width - (DataGridView1.Location.X + MERGIN_W)
        DataGridView1.Height = Me.Height - (DataGridView1.Location.Y + MERGIN_H)
        ' つぶやきサイズ
        If DataGridView1.Columns.Contains(GridColumns.text.ToString) Then
            DataGridView1.Columns(GridColumns.text.ToString).Width = DataGridView1.Width - (NUM_ColWidth_image + 30)
        End If
    End Sub

    ''' <summary>
    ''' The timer is off while the refresh runs and is turned back on in both the success and the
    ''' error path, so the next interval counts from the end of this refresh.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            Timer1.Enabled = False

            ' 追加件数取得用
            Dim PreCt As Integer = DT_Twit.Rows.Count

            ' TL獲得
            Call DispProc()

            If NUM_Count_Add > 0 Then
                If DT_Config.sound = 1 Then Beep()
                If DT_Config.sound = 2 Then ComUtil.PlaySound(DT_Config.sound_fnm)
                If DT_Config.notify_opt = 1 Then
                    NotifyIcon1.BalloonTipTitle = STR_Balloon_Title & " " & NUM_Count_Add & " 件"
                    NotifyIcon1.BalloonTipText = STR_Balloon_Text
                    NotifyIcon1.ShowBalloonTip(500)
                End If
                ' Appends the count to the "Last Update" text that DispProc has just written.
                Me.ToolStripStatusLabel1.Text = Me.ToolStripStatusLabel1.Text & " /新着：" & NUM_Count_Add & "件"
            Else
                ' DispProc returned early with no new rows, so the time is written here instead.
                Me.ToolStripStatusLabel1.Text = "Last Update: " & System.DateTime.Now.ToString("MM/dd HH:mm")
            End If

            '### 2009/07/16 ADD_START
            Dim mcounter As Integer = System.GC.GetTotalMemory(False)
            WriteLog02(AppUtilities.GetConfig("Log"), "DispProc():Add_ct=" & NUM_Count_Add & ",All_CT= " & DT_Twit.Rows.Count & ",TotalMemory=" & mcounter.ToString("N"))

            ' Forces a full collection each tick; the second reading logs memory after it.
            System.GC.Collect()

            Dim mcounter2 As Integer = System.GC.GetTotalMemory(False)
            WriteLog02(AppUtilities.GetConfig("Log"), "Timer1_Tick(),All_CT= " & DT_Twit.Rows.Count & ",TotalMemory=" & mcounter2.ToString("N"))

            Timer1.Enabled = True

        Catch ex As Exception
            Timer1.Enabled = True
            WriteLog02(AppUtilities.GetConfig("ErrorLog"), "[ERROR] " & ex.ToString)
        End Try
    End Sub

    Private Sub 終了ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 終了ToolStripMenuItem.Click
        NotifyIcon1.Visible = False
        Application.Exit()
    End Sub

    Public Sub Tweet_Proc()
        Me.Enabled = False
        Timer1.Enabled = False
        frm_tweet.Show()
    End Sub
    Private Sub btn_tweet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_tweet.Click
        Call Tweet_Proc()
    End Sub
    ''' <summary>
    ''' Text cells also get ContextMenuStrip2 directly in Disp_GridView; this handler gives column
    ''' headers ContextMenuStrip1 and row headers and Integer-valued cells ContextMenuStrip2.
    ''' </summary>
    Private Sub DataGridView1_CellContextMenuStripNeeded(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellContextMenuStripNeededEventArgs) Handles DataGridView1.CellContextMenuStripNeeded
        Dim dgv As DataGridView = CType(sender, DataGridView)
        If e.RowIndex < 0 Then
            ' 列ヘッダ
            e.ContextMenuStrip = Me.ContextMenuStrip1
        Else
            If e.ColumnIndex < 0 Then
                ' 行ヘッダ
                e.ContextMenuStrip = Me.ContextMenuStrip2
            Else
                ' 値が整数のセル
                If TypeOf dgv(e.ColumnIndex, e.RowIndex).Value Is Integer Then
                    e.ContextMenuStrip = Me.ContextMenuStrip2
                End If
            End If
        End If
    End Sub

    Private Sub 返信ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 返信ToolStripMenuItem.Click
        Try
            Call Reply_Proc()
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub


    Private Sub RTToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RTToolStripMenuItem.Click
        Try
            Call Retweet_Proc()
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub btn_reply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_reply.Click
        Try
            Call Reply_Proc()
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub btn_RT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_RT.Click
        Try
            Call Retweet_Proc()
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub OpenForm_StripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenForm_StripMenuItem1.Click
        Me.Visible = True
    End Sub

    Private Sub オプションOToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub バージョン情報VToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Only stops the timer; nothing in this handler starts it again.
    ''' </summary>
    Private Sub オプションOToolStripMenuItem_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles オプションOToolStripMenuItem.Click
        Try
            Timer1.Enabled = False
            frm_Set.Show()

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub バージョン情報AToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles バージョン情報AToolStripMenuItem.Click
        frm_version.Show()
    End Sub
    ''' <summary>
    ''' Reads DT_Config.log_opt, so DT_Config must already be loaded; InitProc reads it before its
    ''' first logged call.
    ''' </summary>
    Public Sub WriteLog02(ByVal fp As String, ByVal str As String)
        AppUtilities.WriteLog(fp, str, DT_Config.log_opt)
    End Sub
    ''' <summary>
    ''' Shows the form again; the tray icon is left visible.
    ''' </summary>
    Private Sub NotifyIcon1_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseClick
        Me.Visible = True
    End Sub


    ''' <summary>
    ''' Hides the tray icon before exiting so it does not stay in the notification area.
    ''' </summary>
    Private Sub EndStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EndStripMenuItem1.Click
        NotifyIcon1.Visible = False
        Application.Exit()
    End Sub
End Class
