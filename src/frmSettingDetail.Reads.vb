' Reads settings and status values from a connected device, one public function per value, and
' stores each decoded result in shared R_ variables. Every function sends one or two commands
' through fncCmdSend with a command code and three two-character arguments. If the result is not
' "OK", it returns that message unchanged. Otherwise it decodes fixed character positions of
' REC_232C_DATA, mostly as hexadecimal text. Channel-specific reads pass R_NOW_MEMORY_CMD as the
' first argument, so that value must be set before they run, while their Now counterparts send
' "00" and write the same R_ variable. Whichever of a pair ran last decides the stored value.
Partial Public Class frmSettingDetail
    Inherits System.Windows.Forms.Form


    ''' <summary> 
    ''' 現在のチャンネルのテーブル１情報の文字をよみこむ
    ''' </summary> 
    Public Function fncTiten1NowR() As String
        Dim RETMSG, T_CH_DATA As String
        ' All three arguments are "00". On any result other than "OK" the message goes back to the
        ' caller and R_TITEN1 keeps its old value.
        RETMSG = fncCmdSend(HEX_STX, HEX_TITEN1_NOW_R, "00", "00", "00", REC_DATA_BYTE)
        If RETMSG <> "OK" Then
            Return RETMSG
        End If
        T_CH_DATA = REC_232C_DATA
        Dim CODE_HEX As String
        Dim int_asc1 As Integer 'Integer
        ' The first two characters are one hex byte used as a character code: "4A" gives 74,
        ' stored as "J". An empty or non-hex reply makes Val return 0, which yields the null
        ' character.
        CODE_HEX = Mid(T_CH_DATA, 1, 2)
        int_asc1 = Val("&H" & CODE_HEX)
        R_TITEN1 = Convert.ToChar(int_asc1)
        Return "OK"
    End Function

    ''' <summary> 
    ''' 選択チャンネルのテーブル1の文字数をよみこむ
    ''' </summary> 
    Public Function fncTiten1_CT_20R() As String
        Dim RETMSG, T_CH_DATA As String
        ' This is the same length read as fncTiten1_Now_CT_20R, but addressed to the memory in
        ' R_NOW_MEMORY_CMD.
        RETMSG = fncCmdSend(HEX_STX, HEX_TITEN1_CT_20_R, R_NOW_MEMORY_CMD, "00", "00", REC_DATA_BYTE)
        If RETMSG <> "OK" Then
            Return RETMSG
        End If
        T_CH_DATA = REC_232C_DATA

        ' Substring throws if the reply has fewer than two characters, unlike the Mid calls
        ' elsewhere. A reply of "14" gives a count of 20.
        R_TITEN1_CT_20 = Val("&H" & REC_232C_DATA.Substring(0, 2))
        Return "OK"

    End Function

    ''' <summary> 
    ''' テーブル1の１文字１文字読み込み
    ''' </summary> 
    Public Function fncTiten1_20R(ByVal mojime As String) As String
        Dim RETMSG As String
        Dim HEX_DAT As String
        Dim int_asc1 As Integer 'Integer   
        '16進変換
        HEX_DAT = Hex(mojime)
        ' Pads a one-digit result so the index is sent as a byte pair: "C" becomes "0C". Values of
        ' 256 or more are sent with three or more characters.
        If Len(HEX_DAT) = 1 Then
            HEX_DAT = "0" & HEX_DAT
        End If


        ' The memory selector goes in the first argument and the character index in the second.
        RETMSG = fncCmdSend(HEX_STX, HEX_TITEN1_20_R, R_NOW_MEMORY_CMD, HEX_DAT, "00", REC_DATA_BYTE)
        If RETMSG <> "OK" Then
            Return RETMSG
        End If
        ' Decoded the same way as fncTiten1NowR. R_TITEN1_20_1 is overwritten on each call, so a
        ' caller reading several characters must take each one before the next call.
        int_asc1 = Val("&H" & REC_232C_DATA.Substring(0, 2))
        R_TITEN1_20_1 = Convert.ToChar(int_asc1)

        Return "OK"
    End Function


    ''' <summary> 
    ''' 現在メモリーのテーブル1の文字数をよみこむ
    ''' </summary> 
    Public Function fncTiten1_Now_CT_20R() As String
        Dim RETMSG, T_CH_DATA As String
        RETMSG = fncCmdSend(HEX_STX, HEX_TITEN1_NOW_CT_20_R, "00", "00", "00", REC_DATA_BYTE)
        If RETMSG <> "OK" Then
            Return RETMSG
        End If
        T_CH_DATA = REC_232C_DATA

        ' Writes the same R_TITEN1_CT_20 as fncTiten1_CT_20R.
        R_TITEN1_CT_20 = Val("&H" & REC_232C_DATA.Substring(0, 2))
        Return "OK"

    End Function

    ''' <summary> 
    ''' 現在メモリーのテーブル1の1文字の文字数
    ''' </summary> 
    Public Function fncTiten1_Now_20R(ByVal mojime As String) As String
        Dim RETMSG As String
        Dim HEX_DAT As String
        Dim int_asc1 As Integer 'Integer   
        '16進変換
        HEX_DAT = Hex(mojime)
        If Len(HEX_DAT) = 1 Then
            HEX_DAT = "0" & HEX_DAT
        End If


        ' Unlike fncTiten1_20R, the memory argument is "00", but the index still goes in the
        ' second argument.
        RETMSG = fncCmdSend(HEX_STX, HEX_TITEN1_NOW_20_R, "00", HEX_DAT, "00", REC_DATA_BYTE)
        If RETMSG <> "OK" Then
            Return RETMSG
        End If

        int_asc1 = Val("&H" & REC_232C_DATA.Substring(0, 2))
        R_TITEN1_20_1 = Convert.ToChar(int_asc1)

        Return "OK"
    End Function

    ''' <summary> 
    ''' 選択チャンネルのテーブル2 2013/11/07
    ''' </summary> 
    Public Function fncTiten2R() As String
        Dim RETMSG, T_CH_DATA As String
        RETMSG = fncCmdSend(HEX_STX, HEX_TITEN2_R, R_NOW_MEMORY_CMD, "00", "00", REC_DATA_BYTE)
        If RETMSG <> "OK" Then
            Return RETMSG
        End If
        T_CH_DATA = REC_232C_DATA
        ' Table 2 is kept as its raw two hex characters and is not converted to a number or
        ' character.
        R_TITEN2 = Mid(T_CH_DATA, 1, 2)
        Return "OK"
    End Function

    ''' <summary> 
    ''' 現在のチャンネルのテーブル２の読み込み 2013/11/07
    ''' </summary> 
    Public Function fncTiten2NowR() As String
        Dim RETMSG, T_CH_DATA As String
        RETMSG = fncCmdSend(HEX_STX, HEX_TITEN2_NOW_R, "00", "00", "00", REC_DATA_BYTE)
        If RETMSG <> "OK" Then
            Return RETMSG
        End If
        T_CH_DATA = REC_232C_DATA

        R_TITEN2 = Mid(T_CH_DATA, 1, 2)

        Return "OK"
    End Function

    ''' <summary> 
    ''' 2013/9/17現在時刻読み込み
    ''' </summary> 
    Public Function fncNowTimeR() As String
        Dim RETMSG, T_CH_DATA As String
        Dim WK_DATE, WK_TIME As String
        Dim YY, MM, DD As String
        Dim HH, MI, SS As String

        ' Date and time come from two separate commands. If the time command fails, the date
        ' already read is dropped and R_NOW_TIME keeps its old value.
        RETMSG = fncCmdSend(HEX_STX, HEX_DATE_R, "00", "00", "00", REC_DATA_BYTE)
        If RETMSG <> "OK" Then
            Return RETMSG
        End If
        T_CH_DATA = REC_232C_DATA
        YY = Mid(T_CH_DATA, 1, 2)
        MM = Mid(T_CH_DATA, 3, 2)
        DD = Mid(T_CH_DATA, 5, 2)
        ' Reply characters are copied as they are: a reply starting "010203" gives "01/02/03 ".
        WK_DATE = YY & "/" & MM & "/" & DD & " "

        RETMSG = fncCmdSend(HEX_STX, HEX_TIME_R, "00", "00", "00", REC_DATA_BYTE)
        If RETMSG <> "OK" Then
            Return RETMSG
        End If
        T_CH_DATA = REC_232C_DATA
        HH = Mid(T_CH_DATA, 1, 2)
        MI = Mid(T_CH_DATA, 3, 2)
        SS = Mid(T_CH_DATA, 5, 2)
        WK_TIME = HH & ":" & MI & ":" & SS

        ' The result has the form "YY/MM/DD HH:MI:SS" with a two-digit year.
        R_NOW_TIME = WK_DATE & WK_TIME


        Return "OK"
    End Function

    ''' <summary> 
    ''' １フラグ読み込み
    ''' </summary> 
    Public Function fncStartStopStateR() As String
        Dim RETMSG, T_CH_DATA As String

        ' Same command as the first step of fncStateAndReservTimeR, but only the start/stop flag
        ' is stored.
        RETMSG = fncCmdSend(HEX_STX, HEX_RESERVE_TIME_STATE_R, "00", "00", "00", REC_DATA_BYTE)
        If RETMSG <> "OK" Then
            Return RETMSG
        End If
        T_CH_DATA = REC_232C_DATA

        R_START_STOP_FLAG = Mid(T_CH_DATA, 1, 2)

        Return "OK"
    End Function

    ''' <summary> 
    ''' ３フラグの読み込み
    ''' </summary> 
    Public Function fncStateAndReservTimeR() As String
        Dim RETMSG, T_CH_DATA As String


        ' R_START_STOP_FLAG is updated here even if the following reserve-time command fails.
        RETMSG = fncCmdSend(HEX_STX, HEX_RESERVE_TIME_STATE_R, "00", "00", "00", REC_DATA_BYTE)
        If RETMSG <> "OK" Then
            Return RETMSG
        End If
        T_CH_DATA = REC_232C_DATA

        R_START_STOP_FLAG = Mid(T_CH_DATA, 1, 2)


        RETMSG = fncCmdSend(HEX_STX, HEX_RESERVE_TIME_R, "00", "00", "00", REC_DATA_BYTE)
        If RETMSG <> "OK" Then
            Return RETMSG
        End If
        T_CH_DATA = REC_232C_DATA
        ' The reply needs at least six characters: the first four are the reserve time and the
        ' next two are the reserve flag. A shorter reply throws.
        R_RESERVE_FLAG = T_CH_DATA.Substring(4, 2)
        R_RESERVE_TIME = T_CH_DATA.Substring(0, 4)


        ' Combines the two flags (start/stop, reserve) into one state code: 00/00 gives "00",
        ' 00/01 gives "01", 01/01 gives "02", and 01/00 gives "03". Any other pair leaves R_STATE
        ' at its previous value.
        If R_START_STOP_FLAG = "00" And R_RESERVE_FLAG = "00" Then
            R_STATE = "00"
        ElseIf R_START_STOP_FLAG = "00" And R_RESERVE_FLAG = "01" Then
            R_STATE = "01"
        ElseIf R_START_STOP_FLAG = "01" And R_RESERVE_FLAG = "01" Then
            R_STATE = "02"
        ElseIf R_START_STOP_FLAG = "01" And R_RESERVE_FLAG = "00" Then
            R_STATE = "03"
        End If

        Return "OK"
    End Function

    ''' <summary> 
    ''' 予約開始際読み込み
    ''' </summary> 
    Public Function fncReservYmdR() As String
        Dim RETMSG, T_CH_DATA As String

        RETMSG = fncCmdSend(HEX_STX, HEX_RESERVE_YMD_R, "00", "00", "00", REC_DATA_BYTE)
        If RETMSG <> "OK" Then
            Return RETMSG
        End If
        T_CH_DATA = REC_232C_DATA
        ' The first six characters are kept as raw text. Mid returns fewer characters if the reply
        ' is shorter.
        R_RESERVE_YMD = Mid(T_CH_DATA, 1, 6)

        Return "OK"
    End Function


    '''<summary>
    ''' 2013/10/30
    ''' 現在の計測数の読み込み 
    ''' </summary> 
    Public Function fncMesCtRamR() As String
        Dim RETMSG, T_CH_DATA As String
        Dim low_byte, total As Integer
        Dim HIGH_HEX, LOW_HEX As String
        Dim high_part As Integer

        RETMSG = fncCmdSend(HEX_STX, HEX_MESURE_CT_RAM_R, "00", "00", "00", REC_DATA_BYTE)
        If RETMSG <> "OK" Then
            Return RETMSG
        End If
        T_CH_DATA = REC_232C_DATA
        ' Two hex bytes, high byte first, form an unsigned 16-bit count: "0102" gives 1*256+2 =
        ' 258, within 0 to 65535.
        HIGH_HEX = Mid(T_CH_DATA, 1, 2)
        LOW_HEX = Mid(T_CH_DATA, 3, 2)
        high_part = (Val("&H" & HIGH_HEX)) * (256)
        low_byte = Val("&H" & LOW_HEX)
        total = high_part + low_byte
        ' Trim applied to an Integer turns it into decimal text, so R_MES_CT receives a string
        ' such as "258".
        R_MES_CT = Trim(total)
        Return "OK"
    End Function

    ''' <summary> 
    ''' 現在チャンネルの計測数コマンド
    ''' </summary> 
    Public Function fncMesCtR() As String
        Dim RETMSG, T_CH_DATA As String
        Dim low_byte, total As Integer
        Dim HIGH_HEX, LOW_HEX As String
        Dim high_part As Integer

        ' Decoded the same way as fncMesCtRamR, but addressed to the memory in R_NOW_MEMORY_CMD.
        RETMSG = fncCmdSend(HEX_STX, HEX_MESURE_CT_R, R_NOW_MEMORY_CMD, "00", "00", REC_DATA_BYTE)
        If RETMSG <> "OK" Then
            Return RETMSG
        End If
        T_CH_DATA = REC_232C_DATA
        HIGH_HEX = Mid(T_CH_DATA, 1, 2)
        LOW_HEX = Mid(T_CH_DATA, 3, 2)
        high_part = (Val("&H" & HIGH_HEX)) * (256)
        low_byte = Val("&H" & LOW_HEX)
        total = high_part + low_byte
        R_MES_CT = Trim(total)
        Return "OK"
    End Function


    '''<summary>
    ''' 2013/10/15
    ''' 現在のメモリーの読み込み 
    ''' </summary>
    Public Function fncNowMemoryR() As String
        Dim RETMSG, T_CH_DATA As String
        RETMSG = fncCmdSend(HEX_STX, HEX_MEMORY_R, "00", "00", "00", REC_DATA_BYTE)
        If RETMSG <> "OK" Then
            Return RETMSG
        End If
        T_CH_DATA = REC_232C_DATA
        ' Six raw characters are stored; a reply shorter than six characters throws here.
        R_NOW_MEMORY = T_CH_DATA.Substring(0, 6)

        Return "OK"

    End Function

    ''' <summary> 
    ''' 2016/05/19
    ''' バッテリーの読み込みOK/NGで判定
    ''' </summary>
    Public Function fncBatR() As String
        Dim RETMSG, T_CH_DATA As String
        Dim BAT_HEX As String
        RETMSG = fncCmdSend(HEX_STX, HEX_BATTERY_R, "00", "00", "00", REC_DATA_BYTE)
        If RETMSG <> "OK" Then
            Return RETMSG
        End If
        T_CH_DATA = REC_232C_DATA

        BAT_HEX = Mid(T_CH_DATA, 1, 2)

        ' Only an exact "00" counts as OK. Any other code, including an empty reply, gives "NG".
        If BAT_HEX = "00" Then
            R_NOW_BAT = "OK"
        Else
            R_NOW_BAT = "NG"   '2013/10/22
        End If

        Return "OK"
    End Function




    ''' <summary> 2014/11/25
    '''  現在のチャンネルの間隔の読み込み
    ''' </summary> 
    Public Function fncIntervalR() As String     '2014/11/25
        Dim RETMSG, T_CH_DATA As String
        Dim low_byte, total As Integer
        Dim HIGH_HEX, LOW_HEX As String
        Dim high_part As Integer

        RETMSG = fncCmdSend(HEX_STX, HEX_INTERVAL_R, R_NOW_MEMORY_CMD, "00", "00", REC_DATA_BYTE)
        If RETMSG <> "OK" Then
            Return RETMSG
        End If
        T_CH_DATA = REC_232C_DATA
        ' Uses the same high-byte-first decoding as the count reads: "003C" gives 60 in
        ' R_INTERVAL.
        HIGH_HEX = Mid(T_CH_DATA, 1, 2)
        LOW_HEX = Mid(T_CH_DATA, 3, 2)
        high_part = Val("&H" & HIGH_HEX) * 256
        low_byte = Val("&H" & LOW_HEX)
        total = high_part + low_byte
        R_INTERVAL = total
        Return "OK"
    End Function


    '''<summary>
    '''　選択メモリーに対する現在の間隔
    ''' </summary> 
    Public Function fncIntervalNowR() As String     '2014/11/25
        Dim RETMSG, T_CH_DATA As String
        Dim low_byte, total As Integer
        Dim HIGH_HEX, LOW_HEX As String
        Dim high_part As Integer

        ' Writes the same R_INTERVAL as fncIntervalR, without the memory selector.
        RETMSG = fncCmdSend(HEX_STX, HEX_INTERVAL_NOW_R, "00", "00", "00", REC_DATA_BYTE)
        If RETMSG <> "OK" Then
            Return RETMSG
        End If
        T_CH_DATA = REC_232C_DATA
        HIGH_HEX = Mid(T_CH_DATA, 1, 2)
        LOW_HEX = Mid(T_CH_DATA, 3, 2)
        high_part = Val("&H" & HIGH_HEX) * 256
        low_byte = Val("&H" & LOW_HEX)
        total = high_part + low_byte
        R_INTERVAL = total
        Return "OK"
    End Function


    '''<summary>
    '''　現在のチャンネルのスケールＬの読み込み 
    ''' </summary> 
    Public Function fncScaleLR() As String
        Dim RETMSG, T_CH_DATA As String

        RETMSG = fncCmdSend(HEX_STX, HEX_SCALE_L_R, R_NOW_MEMORY_CMD, "00", "00", REC_DATA_BYTE)
        If RETMSG <> "OK" Then
            Return RETMSG
        End If

        T_CH_DATA = REC_232C_DATA
        ' Four hex characters form the value: "03E8" gives 1000. Text that is not valid hex makes
        ' CInt throw, and a reply under four characters makes Substring throw.
        R_SCALE_L = CInt("&H" & T_CH_DATA.Substring(0, 4))
        Return "OK"

    End Function

    '''<summary>
    '''　選択チャンネルのスケールＬの読み込み
    ''' </summary> 
    Public Function fncScaleLNowR() As String
        Dim RETMSG, T_CH_DATA As String

        ' Writes the same R_SCALE_L as fncScaleLR, without the memory selector.
        RETMSG = fncCmdSend(HEX_STX, HEX_SCALE_NOW_L_R, "00", "00", "00", REC_DATA_BYTE)
        If RETMSG <> "OK" Then
            Return RETMSG
        End If

        T_CH_DATA = REC_232C_DATA
        R_SCALE_L = CInt("&H" & T_CH_DATA.Substring(0, 4))
        Return "OK"
    End Function


    ''' <summary> 
    ''' 現在チャンネルのスケールHIGHの読み込み 
    ''' </summary> 
    Public Function fncScaleHR() As String
        Dim RETMSG, T_CH_DATA As String

        ' The high scale value is read from the memory in R_NOW_MEMORY_CMD and decoded like the
        ' low scale value.
        RETMSG = fncCmdSend(HEX_STX, HEX_SCALE_H_R, R_NOW_MEMORY_CMD, "00", "00", REC_DATA_BYTE)
        If RETMSG <> "OK" Then
            Return RETMSG
        End If

        T_CH_DATA = REC_232C_DATA
        R_SCALE_H = CInt("&H" & T_CH_DATA.Substring(0, 4))
        Return "OK"
    End Function


    ''' <summary> 
    ''' メモリを選択してからのスケールHighの読み込み
    ''' </summary> 
    Public Function fncScaleHNowR() As String
        Dim RETMSG, T_CH_DATA As String

        ' Writes the same R_SCALE_H as fncScaleHR, without the memory selector.
        RETMSG = fncCmdSend(HEX_STX, HEX_SCALE_NOW_H_R, "00", "00", "00", REC_DATA_BYTE)  '2013/10/29
        If RETMSG <> "OK" Then
            Return RETMSG
        End If
        T_CH_DATA = REC_232C_DATA
        R_SCALE_H = CInt("&H" & T_CH_DATA.Substring(0, 4))
        Return "OK"
    End Function


    ''' <summary> 
    ''' 2013/8/9
    ''' 用途：全メモリー数の読み込み
    ''' </summary> 
    Public Function fncTotalCtR() As String
        Dim RETMSG, T_CH_DATA As String
        Dim T_DATA3 As Long
        RETMSG = fncCmdSend(HEX_STX, HEX_TOTAL_CT_R, "00", "00", "00", REC_DATA_BYTE)
        If RETMSG <> "OK" Then
            Return RETMSG
        End If
        T_CH_DATA = REC_232C_DATA
        ' Six hex characters are parsed in base 16: "000100" gives 256. Convert.ToInt32 throws on
        ' non-hex text, and nothing here catches it.
        T_DATA3 = Convert.ToInt32((Mid(T_CH_DATA, 1, 6)), 16) '&H000100
        R_TOTAL_CT = T_DATA3
        Return "OK"
    End Function

    ''' <summary>
    ''' Reads a raw step count and stores it as a voltage string with three decimals.
    ''' </summary>
    Public Function fncBattLevelR() As String
        Dim RETMSG, T_CH_DATA As String


        RETMSG = fncCmdSend(HEX_STX, HEX_BAT_LV_R, "00", "00", "00", REC_DATA_BYTE)
        If RETMSG <> "OK" Then
            Return RETMSG
        End If
        T_CH_DATA = REC_232C_DATA

        '電圧
        '2017/03/22 バイナリ512(段階)から0.001*0.001*634.77(段階あたりの電圧)*2 で電圧を算出 (数値表記)
        R_BAT_LEVEL = Format(Val("&H" & (Mid(T_CH_DATA, 1, 4))) * 634.77 * (0.001) * (0.001) * 2, "0.000")

        Return "OK"
    End Function




    '''<summary>
    ''' 2014 6/16
    ''' 水位読み込み　新100コマンド
    ''' </summary>  
    Public Function fncWaterLevelNowR() As String
        Dim RETMSG, T_CH_DATA As String
        RETMSG = fncCmdSend(HEX_STX, HEX_WATER_LV_NOW_R, "00", "00", "00", REC_DATA_BYTE)
        If RETMSG <> "OK" Then
            Return RETMSG
        End If
        T_CH_DATA = REC_232C_DATA
        ' The water level is kept as its two raw hex characters.
        R_WATER_LEVEL = T_CH_DATA.Substring(0, 2)
        Return "OK"
    End Function

    ''' <summary>
    ''' 現在チャンネルの水位データの読み出し  新110
    ''' </summary>
    Public Function fncWaterLevelR() As String
        Dim RETMSG, T_CH_DATA As String
        ' This is the channel-specific counterpart of fncWaterLevelNowR and writes the same
        ' R_WATER_LEVEL.
        RETMSG = fncCmdSend(HEX_STX, HEX_WATER_LV_R, R_NOW_MEMORY_CMD, "00", "00", REC_DATA_BYTE)
        If RETMSG <> "OK" Then
            Return RETMSG
        End If
        T_CH_DATA = REC_232C_DATA
        R_WATER_LEVEL = T_CH_DATA.Substring(0, 2)
        Return "OK"
    End Function


End Class
