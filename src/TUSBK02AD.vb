' Declares the entry points of the native TUSK02AD.DLL and adds a helper that turns a status code
' into a message box. Most of the entry points take a device Id and return a Short status code.
' TUSBK02AD_Load has to run before the other calls and TUSBK02AD_Unload after the last one, the
' order Form1 keeps. ByRef parameters are where the DLL writes results back, such as a sample in
' Dat or a byte in data.
Option Strict Off
Option Explicit On 

Module TUSBK02AD
    ' TUSBK02AD.DLLプロトタイプ宣言


    ' A/D変換を実行し、データを返す
    Declare Function TUSBK02AD_Ad_Single Lib "TUSK02AD.DLL" (ByVal Id As Short, ByVal Ch As Byte, ByRef Dat As Short) As Short

    ' 連続変換を開始する
    Declare Function TUSBK02AD_Ad_Start Lib "TUSK02AD.DLL" (ByVal Id As Short, ByVal Ch As Byte, ByVal TrgCh As Byte, ByVal Clk As Integer) As Short

    ' 連続変換を停止する
    Declare Function TUSBK02AD_Ad_Stop Lib "TUSK02AD.DLL" (ByVal Id As Short) As Short

    ' デジタル入出力ラインの入出力設定を行う
    Declare Function TUSBK02AD_DIO_Dir Lib "TUSK02AD.DLL" (ByVal Id As Short, ByVal b As Byte, ByVal direction As Byte) As Short

    ' デジタル入力ラインにて読み込む
    Declare Function TUSBK02AD_DIO_In Lib "TUSK02AD.DLL" (ByVal Id As Short, ByRef data As Byte) As Short

    ' デジタル出力ラインに指定データを書き込む
    Declare Function TUSBK02AD_DIO_Out Lib "TUSK02AD.DLL" (ByVal Id As Short, ByVal b As Byte, ByVal data As Byte) As Short

    ' デジタルライン状態を返す
    Declare Function TUSBK02AD_DIO_Status Lib "TUSK02AD.DLL" (ByVal Id As Short, ByRef data As Byte) As Short

    ' 設定内部クロックを外部の数に換算
    Declare Function TUSBK02AD_ExtTimer Lib "TUSK02AD.DLL" (ByVal Clk As Integer) As Double

    ' 外部クロック発生数設定
    Declare Function TUSBK02AD_ExtTimer_Set Lib "TUSK02AD.DLL" (ByVal Id As Short, ByVal Clk As Integer) As Short

    'データ取得
    Declare Function TUSBK02AD_Get_Data Lib "TUSK02AD.DLL" (ByVal Id As Short, ByRef dat1 As Short, ByRef dat2 As Short, ByRef Leng As Integer) As Short

    ' ステータス取得
    Declare Function TUSBK02AD_Get_Status Lib "TUSK02AD.DLL" (ByVal Id As Short, ByRef Status As Byte, ByRef Leng As Integer) As Short

    'クロック数を求める
    Declare Function TUSBK02AD_IntClk Lib "TUSK02AD.DLL" (ByVal Clk As Integer) As Double

    ' トリガ条件設定
    Declare Function TUSBK02AD_Trigger_Set Lib "TUSK02AD.DLL" (ByVal Id As Short, ByVal TrgType As Byte, ByVal Level As Short, ByVal Hys As Short, ByVal PreLen As Integer) As Short

    'デバイス接続チェック
    Declare Function TUSBK02AD_Chk Lib "TUSK02AD.DLL" (ByVal Id As Short) As Short

    ' ソフトウェアトリガ
    Declare Function TUSBK02AD_SoftTrigger Lib "TUSK02AD.DLL" (ByVal Id As Short) As Short
    ' デバイスドライバーオープン
    Declare Sub TUSBK02AD_Load Lib "TUSK02AD.DLL" ()

    ' デバイスドライバークローズ
    Declare Sub TUSBK02AD_Unload Lib "TUSK02AD.DLL" ()

    'エラーメッセージの表示
    Function TUSBK02AD_ErrorDisp(ByVal ErrCode As Short)
        ' Every branch, including Case Else, assigns Msg, so it is always set before it is shown.
        Dim Msg As String

        ' Only the listed codes get a specific text. For example, 6 shows the device-not-found
        ' message, while a code such as 3 falls through to Case Else.
        Select Case ErrCode

            Case 0      ' 正常終了
                Msg = "正常に終了しました"

            Case 2      ' ドライバが初期化されていない
                Msg = "ドライバが初期化されていません"

            Case 6      ' デバイスを見つけることが出来なかった
                Msg = "デバイスが見つかりませんでした"

            Case 8      ' パラメータエラー
                Msg = "パラメータエラー"

            Case 9      ' USB通信上でエラーが発生した
                Msg = "USB通信エラー"

            Case 11      ' 連続取り込み中
                Msg = "連続取込動作中です"

            Case 13      ' 開始されていない
                Msg = "開始されていません"

            Case 14      ' メモリーオーバーフロー
                Msg = "メモリオーバーフロー"

            Case 15
                Msg = "データ並びエラー"

            Case Else
                Msg = "不明なエラーです"

        End Select

        ' MsgBox blocks until the user dismisses it. The function has no declared return type
        ' under Option Strict Off, so it returns Object. Nothing is ever assigned to it, so it
        ' gives Nothing and callers get no value back.
        MsgBox(Msg)

    End Function


End Module
