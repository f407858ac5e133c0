' A Windows Forms settings screen whose designer-declared controls are text boxes, buttons and
' OK/NG labels named after individual device parameters. The form also holds a large set of
' command-string fields for writing settings to the connected unit and reading them back from its
' flash memory. Public fields with W_ and R_ prefixes hold values to write and values read, and
' any code with a reference to the form can read or change them. The class also declares ANSI
' kernel32 functions for reading and writing INI-style profile files, and user32 GetInputState for
' checking whether keyboard or mouse input is waiting.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmSettingDetail
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Container the Windows Forms designer uses to own non-visual components, so they can be
    ''' disposed together with the form; it stays Nothing if no such component is added.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents attaches any handler declared with a Handles clause on these controls
    ''' automatically. Assigning a different control to one of these fields moves those handlers to
    ''' the new control. Friend scope lets other code in the same assembly reach the controls
    ''' directly.
    ''' </summary>
    Friend WithEvents txtZeroNW As TextBox
    Friend WithEvents lblSpanNOkNg As Label
    Friend WithEvents lblZeroNOkNg As Label
    Friend WithEvents btnSpanNW As Button
    Friend WithEvents Label27 As Label
    Friend WithEvents btnZeroNW As Button
    Friend WithEvents Label34 As Label
    Friend WithEvents lblBatLevel As Label
    Friend WithEvents Label22 As Label
    Friend WithEvents txtDoffsetW As TextBox
    Friend WithEvents txtDgainW As TextBox
    Friend WithEvents Label20 As Label
    Friend WithEvents adfefe As Label
    Friend WithEvents btnDoffsetW As Button
    Friend WithEvents btnDgainW As Button
    Friend WithEvents lblDoffsetOkNg As Label
    Friend WithEvents lblDgainOkNg As Label
    Friend WithEvents lblDgain As Label
    Friend WithEvents Label45 As Label
    Friend WithEvents lblDoffset As Label
    Friend WithEvents Label25 As Label
    Friend WithEvents txtTiten1_20W As TextBox
    ''' <summary>
    ''' The only DateTimePicker among these controls; its Value is a full DateTime, so code that
    ''' uses only the date must drop the time part.
    ''' </summary>
    Friend WithEvents dtpStartymd As DateTimePicker
    Friend WithEvents Label23 As Label
    Friend WithEvents lblTiten_20R As Label
    Friend WithEvents Label35 As Label
    Friend WithEvents lblTiten1_20_CtOkNg As Label
    Friend WithEvents btnTiten1_20_CtW As Button
    Friend WithEvents Label47 As Label
    Friend WithEvents txtTiten1_20_CtW As TextBox
    Friend WithEvents Label46 As Label
    Friend WithEvents btnHensuR As Button

    '***************************************************************
    ' CS 送信コマンド
    '***************************************************************
    Private BAT_DATA As Long
    ''' <summary>
    ''' Boolean fields start as False until assigned.
    ''' </summary>
    Private BAT_BUTTON_FLAG As Boolean

    ''' <summary>
    ''' String fields start as Nothing. When a command is built with &amp;, an unassigned field adds
    ''' nothing, because VB treats Nothing as an empty string there, so a missing value does not
    ''' raise an error.
    ''' </summary>
    Private HEX_STX As String      'コマンド開始

    'フラッシュメモリ書き込み
    Private HEX_VERSION_W As String    'ファームウェアのVer書き込み
    ''' <summary>
    ''' Fields ending in _W hold command strings sent to write a setting. Many have a read
    ''' counterpart ending in _R in the next group, for example HEX_ZERO_W with HEX_ZERO_R and
    ''' HEX_SCALE_L_W with HEX_SCALE_L_R.
    ''' </summary>
    Private HEX_SELIAL_W As String     'シリアルＮｏ書き込み
    Private HEX_DATE_W As String   '時計設定(日付)
    Private HEX_TIME_W As String   '時計設定(時刻)
    Private HEX_INTERVAL_W As String  '計測インターバル時間
    Private HEX_PREHEAT_W As String    '予熱時間
    Private HEX_RESERVE_W As String    '計測開始予約　時間
    Private HEX_RESERVE_YMD_W As String    '計測開始予約　年月日
    Private HEX_ZERO_W As String    'RH(ゼロ点出力）データ
    Private HEX_SPAN_W As String   'RH（スパン点出力)データ
    Private HEX_MES_STOP_W As String   '計測停止
    Private HEX_MES_START_W As String  '計測スタート
    Private HEX_FORCING_WRITE_W As String  '強制書き込み
    Private HEX_TOTAL_CT_RST_W As String '通算計測数リセット
    Private HEX_DS_ON_W As String  'ディープスリープＯＮ・ＯＦＦ
    Private HEX_AUTO_DISCONNECT_TIME_W As String   '自動切断待機時間
    Private HEX_SCALE_L_W As String    '下レンジ温度
    Private HEX_SCALE_H_W As String    '上レンジ温度
    Private HEX_TITEN1_W As String
    Private HEX_TITEN1_20_W As String
    ''' <summary>
    ''' The read command for this value is spelled HEX_TITEN1_CT_20_R, with CT in a different place,
    ''' so a search using one spelling will not find the other.
    ''' </summary>
    Private HEX_TITEN1_20_CT_W As String
    Private HEX_TITEN2_W As String
    Private HEX_VREF_W As String   'Vrefを書き込む
    Private HEX_SOFT_SLEEP_W As String
    Private HEX_SOFT_RESET_W As String
    Private HEX_WATER_LV_W As String    '水位レベル
    Private HEX_ZERO_N_W As String    'Zero A/D点出力
    Private HEX_SPAN_N_W As String    'Span A/D点出力
    Private HEX_D_GAIN_W As String    'D-Gain書き込み
    Private HEX_D_OFFSET_W As String    'D-Offset の書き込み
    Private HEX_D_OFFSET_P_W As String    'D-Offset+-の書き込み
    Private HEX_BAURATE_W As String 'ボーレート書き込み
    ''' <summary>
    ''' VB identifiers are case-insensitive, so no other member named HEX_BAURATE_CHECK could be
    ''' declared here. This check command is kept separate from HEX_BAURATE_W, the command that does
    ''' the writing.
    ''' </summary>
    Private HEX_Baurate_CHECK As String 'ボーレート書き込み後のチェック
    Private HEX_DISCONNECT As String    '切断

    ''' <summary>
    ''' These four stop-related write commands match the read commands HEX_STOP_DATA_CT_R through
    ''' HEX_STOP_MODE_R and the public fields R_STOP_YMD through R_STOP_MODE.
    ''' </summary>
    Private HEX_STOP_DATA_CT_W As String    '停止データ数
    Private HEX_STOP_YMD_W As String       '停止年月日
    Private HEX_STOP_HM_W As String        '停止時分
    Private HEX_STOP_MODE_W As String      '停止モード

    'フラッシュメモリ読み込み
    Private HEX_VERSION_R As String    'ファームウェアのVer読み込み
    ''' <summary>
    ''' Fields ending in _R hold the command strings sent to request a value from the unit.
    ''' </summary>
    Private HEX_SERIAL_R As String    'シリアルNｏ読み込み
    Private HEX_DATE_R As String   '時刻の読み込み（日付）
    Private HEX_TIME_R As String   '時刻の読み込み（時刻）
    Private HEX_INTERVAL_R As String   '計測インターバル時間の読み込み
    Private HEX_PREHEAT_TIME_R As String   '予熱時間の読み込みコマンド
    Private HEX_RESERVE_TIME_R As String   '計測開始予約　時間の読み込み
    Private HEX_RESERVE_YMD_R As String    '計測開始予約　年月日の読み込み
    Private HEX_ZERO_R As String   'RH 0% の読み込し
    Private HEX_SPAN_R As String   'RH　100%の読み込し
    Private HEX_START_DATE_R As String     '計測開始年月日(EEPROM)の読み込し
    Private HEX_START_TIME_R As String     '計測開始時分(EEPROM)の読み込し
    Private HEX_STOP_DATE_R As String  '計測停止年月日(EEPROM)の読み込し
    Private HEX_STOP_TIME_R As String  '計測停止時分(EEPROM)の読み込し
    Private HEX_MESURE_CT_R As String  '計測データ数の読み込し
    Private HEX_NOW_TEMP_R As String   '現在の温度データ読み込み
    Private HEX_NOW_PRESS_R As String  '現在の圧力データ
    Private HEX_RESERVE_TIME_STATE_R As String
    Private HEX_ALL_DATA_READ_R As String  '全てのデータ読み込み
    Private HEX_EXT_AD_READ_R As String    '外部センサーデータ読み込み
    Private HEX_BATTERY_R As String    'バッテリー
    Private HEX_MESURE_CT_RAM_R As String  'RAMの計測データ数
    Private HEX_STOP_TYPE_R As String  '停止理由読み込み
    Private HEX_MEMORY_R As String '記録計メモリ表示
    Private HEX_INTERVAL_NOW_R As String   '現在の計測インターバル
    Private HEX_PREHEAT_TIME_RAM_R As String   'RAM内の予熱時間
    Private HEX_TOTAL_CT_R As String   '通算計測数読み込み
    Private HEX_AUTO_DISCONNECT_TIME_R As String   '自動切断待機時間読み込み
    Private HEX_CONNECT_CHECK_R As String  '接続チェック 
    Private HEX_SCALE_L_R As String    '下レンジ読み込み
    Private HEX_SCALE_H_R As String    '上レンジ読み込み

    ''' <summary>
    ''' The NOW variants sit next to the stored-value commands they mirror (HEX_SCALE_L_R and
    ''' HEX_SCALE_NOW_L_R, HEX_TITEN1_R and HEX_TITEN1_NOW_R). Choosing the wrong one of a pair
    ''' returns a different value with no error.
    ''' </summary>
    Private HEX_SCALE_NOW_L_R As String    '現在下レンジ読み込み
    Private HEX_SCALE_NOW_H_R As String    '現在上レンジ読み込み

    Private HEX_TITEN1_R As String
    Private HEX_TITEN2_R As String
    Private HEX_TITEN1_20_R As String
    ''' <summary>
    ''' The matching write command is spelled HEX_TITEN1_20_CT_W, with the parts in a different
    ''' order.
    ''' </summary>
    Private HEX_TITEN1_CT_20_R As String
    Private HEX_TITEN1_NOW_R As String
    Private HEX_TITEN1_NOW_20_R As String
    Private HEX_TITEN1_NOW_CT_20_R As String
    Private HEX_TITEN2_NOW_R As String
    Private HEX_VREF_R As String   'Vrefを読み込む
    Private HEX_START_DATE_NOW_R As String     '計測開始年月日（現在）の読み込し
    Private HEX_START_TIME_NOW_R As String     '計測開始時分（現在)の読み込し
    Private HEX_STOP_DATE_NOW_R As String  '計測停止年月日（現在）の読み込し
    Private HEX_STOP_TIME_NOW_R As String  '計測停止時分（現在）の読み込し
    Private HEX_STOP_TYPE_NOW_R As String  '停止理由読み込み（現在）
    Private HEX_RTC_SET_DATE_R As String   'RTCを設定を読み込む
    Private HEX_WATER_LV_NOW_R As String   '水位レベル計算結果値読み込み
    Private HEX_WATER_LV_R As String   '水位レベル設定値
    Private HEX_BAT_LV_R As String 'バッテリー残存レベル
    Private HEX_D_GAIN_R As String    'D-Gain読み込
    Private HEX_D_OFFSET_R As String    'D-Offset読み込み
    Private HEX_D_OFFSET_P_R As String    'D-Offset読み込み

    ''' <summary>
    ''' The matching public result field is spelled R_VARIAVLE, so searching for VARIABLE will not
    ''' find it.
    ''' </summary>
    Private HEX_VARIABLE_R As String

    Private HEX_STOP_DATA_CT_R As String    '停止データ数
    Private HEX_STOP_YMD_R As String       '停止年月日
    Private HEX_STOP_HM_R As String        '停止時分
    Private HEX_STOP_MODE_R As String      '停止モード

    ''' <summary>
    ''' Integer that starts at 0, so nothing is retried until a count is assigned.
    ''' </summary>
    Private READ_RETRY As Integer  'リトライ回数

    ''' <summary>
    ''' This counts raw bytes. If the data arrives as hex text, each byte is two hex characters, so
    ''' a 4-byte reply is 8 characters long.
    ''' </summary>
    Private REC_DATA_BYTE As Integer       '受信データバイト数　ＨＥＸ数ではなくバイト数
    ''' <summary>
    ''' Declared as Long (64-bit), unlike the Integer counters, so byte counts above
    ''' Integer.MaxValue cannot overflow it.
    ''' </summary>
    Private EEPROM_BYTE As Long    'EEPROMのメモリ数　バイト単位

    '外気モード用変数
    Private TEMP_DATA() As String  '温度データ
    ''' <summary>
    ''' Declared without bounds, so this array and TEMP_DATA are Nothing until a ReDim gives them a
    ''' size. Reading an element before that throws NullReferenceException.
    ''' </summary>
    Private KPA_DATA() As String   '気圧データ

    Private SAVE_FILE_PASS As String   '保存ファイル名
    ''' <summary>
    ''' As a Boolean this can only tell two connection methods apart. Public fields like this one
    ''' and the ones below are shared with any code that holds the form instance.
    ''' </summary>
    Public HOW_CONNECT As Boolean  '接続方法
    Public DEVICE_NAME As String   '機種名
    Public COM_PORT As String      'ＣＯＭポート

    ''' <summary>
    ''' False until set.
    ''' </summary>
    Public RS232_REC_END_FLAG As Boolean   '受信終了フラグ

    Public DELTA_AIR_SAVE_MODE_FLAG As Boolean 'ディファレンシャルモード保存許可（true)

    Public DELTA_AIR_CALC_FLAG As Boolean 'ディファレンシャルデータ計測用フラグ

    Public R_MES_START_DATE As String          '計測開始日付
    Public R_MES_START_TIME As String          '計測開始時刻

    Public R_MES_STOP_DATE As String           '計測停止日付
    Public R_MES_STOP_TIME As String           '計測停止時刻
    Public CSV_PATH As String              'ＣＳＶファイル保存場所
    Public R_NOW_MEMORY_CMD As String          '記録計メモリ表示コマンド1~4
    Public R_NOW_BEFORE As Boolean             '現在の計測状態か前回の計測状態を受信(現在の経過時間が1)
    ''' <summary>
    ''' Both pressure values are stored as text, so they must be parsed before any arithmetic. For
    ''' example, "0.500" must be converted to a Double before it can be compared with the 0.000 to
    ''' 1.000 range.
    ''' </summary>
    Public R_NOW_PRESS_KPA As String           '現在の圧力値　0.000～1.000
    Public R_NOW_PRESS_V As String             '現在の圧力ＶＡＬ値　0～３０００
    Public R_NOW_TEMP As String                '現在の測定温度
    Public R_KPA_TYPE As String            'ｋｐａ計算種類
    Public R_STOP_TYPE As String               'モニター停止原因
    Public W_FIRM_VER As String            '    FIRMのバージョン情報
    Public W_SERIAL_NO As String
    Public W_TITEN1 As String
    Public W_TITEN1_20 As String
    Public W_TITEN1_CT_20 As String
    Public W_TITEN2 As String
    Public W_NOW_TIME As String                '本体時刻書き込み
    Public W_RESERVE_TIME As String            '計測開始予約時間書き込み
    Public W_RESERVE_YMD As String             '計測開始予約年月日書き込み
    Public W_RESERVE_FLAG As String            '    計測開始予約有で計測か予約無しで計測かのフラッグ
    Public W_STATE As String               '    記録計状態書き込み
    Public W_MES_CT As String                  '計測データ数書き込み
    Public W_NOW_MEMORY As String          '記録計メモリ表示
    Public W_NOW_BAT As String                 'バッテリー書き込みデータのReadOnly用
    Public W_INTERVAL As String            '    計測インターバル時間書き込み
    Public W_PREHEAT As String             '    予熱時間書き込み
    Public W_SCALE As String               '    現在の計測データのスケール　0：一点　１：二点
    ''' <summary>
    ''' Unlike the other W_ fields, this is a Long, so the total count is held as a number rather
    ''' than text; its read partner R_TOTAL_CT has the same type.
    ''' </summary>
    Public W_TOTAL_CT As Long                  '通算計測数書き込み

    Public W_ZERO_AD As String             'RH（下0%)設定値
    Public W_SPAN_AD As String             'RH（上１００%)設定値
    Public W_SCALE_L As String             '計測温度下レンジ
    Public W_SCALE_H As String             '計測温度上レンジ
    Public W_WATER_LEVEL As String         '水位レベル設定値
    Public W_D_GAIN As String
    Public W_D_OFFSET As String            'D-Offsetの書き込み
    Public W_D_OFFSET_P As String          'D-Offsetの書き込み
    Public R_FIRM_VER As String            'ファームウェアのVer読み込み
    Public R_SERIAL_NO As String
    ''' <summary>
    ''' R_ fields hold values read back from the unit. Several are named in pairs with a W_ field of
    ''' the same suffix, such as R_TITEN1 and W_TITEN1.
    ''' </summary>
    Public R_TITEN1 As String               '傾き補正
    Public R_TITEN1_20 As String              '傾き補正
    Public R_TITEN1_20_1 As String              '傾き補正
    Public R_TITEN1_CT_20 As String              '傾き補正
    Public R_TITEN2 As String              '傾き補正
    Public R_NOW_TIME As String                'ＲＡＭの時刻読み込み
    Public R_RESERVE_TIME As String            'Flashに書き込まれている計測開始予約時間
    Public R_RESERVE_YMD As String             'Flashに書き込まれている計測開始予約年月日
    Public R_RESERVE_FLAG As String            '    計測開始予約有で計測か予約無しで計測かのフラッグ
    Public R_START_STOP_FLAG As String             '計測中か計測停止中を表すフラッグ （1:計測中　０：停止中）
    Public R_STATE As String               '    記録計状態読み込み
    Public R_MES_CT As String                  '計測データ数読み込み
    Public R_NOW_MEMORY As String              '記録計メモリ表示
    Public R_NOW_BAT As String                 'バッテリー読み込みデータのReadOnly用
    Public R_INTERVAL As String            '    計測インターバル時間読み込み
    Public R_PREHEAT As String             '    予熱時間読み込み
    Public R_SCALE As String               '    現在の計測データのスケール　0：一点　１：二点
    Public R_SCALE_MIN As String           '    現在の計測データのスケール最小値
    Public R_SCALE_MAX As String           '    現在の計測データのスケール最大値
    ''' <summary>
    ''' Long, matching W_TOTAL_CT, so the two can be compared without converting either one.
    ''' </summary>
    Public R_TOTAL_CT As Long                  '通算計測数読み込み

    Public R_ZERO_AD As String         '傾き補正用の湿度
    Public R_SPAN_AD As String         '傾き補正用の湿度
    Public R_SCALE_L As String             '計測温度下レンジ
    Public R_SCALE_H As String             '計測温度上レンジ
    Public R_RTC_SET_DATE As String            'RTCの設定日付
    Public R_WATER_LEVEL As String             '水位レベル計測値
    Public R_BAT_LEVEL As String           　　 'バッテリー残存レベル
    Public R_D_GAIN As String
    Public R_D_OFFSET As String            'D-Offsetの読み込み
    Public R_D_OFFSET_P As String          'D-Offsetの読み込み

    ''' <summary>
    ''' Holds the result for the HEX_VARIABLE_R command; note the different spelling.
    ''' </summary>
    Public R_VARIAVLE As String

    ''' <summary>
    ''' The baud rate is public and stored as a string, while the commands that write and check it
    ''' (HEX_BAURATE_W, HEX_Baurate_CHECK) are private, so other code can read or set this value but
    ''' cannot send those commands itself.
    ''' </summary>
    Public BAURATE As String
    Public R_STOP_YMD As String        '停止年月日
    Public R_STOP_HM As String        '停止時分
    Public R_STOP_DATA_CT As String   '停止データ数
    Public R_STOP_MODE As String      '停止モード

    Public INI_DIRECTORY As String     'ファイル
    Public VREF As String
    ''' <summary>
    ''' Private, unlike the public R_ fields, so received text stored here can only be reached from
    ''' inside this class.
    ''' </summary>
    Private REC_232C_DATA As String

    ''' <summary>
    ''' Private string that is Nothing until assigned.
    ''' </summary>
    Private FORM_TITLE As String

    '***************************************************************
    'キー判定
    '***************************************************************
    Private Declare Function GetInputState Lib "USER32" () As Integer
    '---------------------------------------------------------------
    'プロファイルデータ（文字列）を読み込む
    '---------------------------------------------------------------
    Private Declare Function GetPrivateProfileString Lib "kernel32" Alias _
        "GetPrivateProfileStringA" _
            (ByVal lpAppName As String, _
             ByVal lpKeyName As String, _
             ByVal lpDefault As String, _
             ByVal lpReturnedString As String, _
             ByVal nSize As Integer, _
             ByVal lpFileName As String) _
                As Integer
    '---------------------------------------------------------------
    'プロファイルデータ（数値）を読み込む
    '---------------------------------------------------------------
    Private Declare Function GetPrivateProfileInt Lib "kernel32" Alias _
        "GetPrivateProfileIntA" _
            (ByVal lpAppName As String, _
             ByVal lpKeyName As String, _
             ByVal nDefault As Integer, _
             ByVal lpFileName As String) _
                As Integer
    '---------------------------------------------------------------
    'プロファイルデータを書き込む
    '---------------------------------------------------------------
    Private Declare Function WritePrivateProfileString Lib "kernel32" Alias _
        "WritePrivateProfileStringA" _
            (ByVal lpAppName As String, _
             ByVal lpKeyName As String, _
             ByVal lpString As String, _
             ByVal lpFileName As String) _
                As Integer
End Class
