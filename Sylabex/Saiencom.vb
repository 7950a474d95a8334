' Holds the program's shared state and start-up logic as one module: layout and colour constants,
' record structures with the fixed-size tables that hold a loaded plan, native function
' declarations, and the routines that fill those tables. Init_rtn runs first; it reads the
' per-user settings, writes defaults back, works out the trial flag and the elapsed-day count, and
' builds the fonts. Read_All_Rtn then loads the garden, field and ridge rows through sqlDb(0) and
' the category and item rows through sqlDb(1) into the tables. Nearly everything is Public, so any
' form can read or change these values. The module-level loop counters i, j and k are shared too,
' so a routine that loops on them overwrites a caller's counter.
Imports MDBDB
Imports System.IO

Partial Module Saiencom
    ''' <summary>
    ''' Written to the settings store under "Version" on every start by Init_rtn.
    ''' </summary>
    Public Const C_Version As String = "3.01 (4065)"
    ''' <summary>
    ''' Set by Init_rtn to "No" when the stored key matches, otherwise to SW_YesNo; other code
    ''' compares against SW_YesNo to detect trial mode.
    ''' </summary>
    Public SW_Otameshi As String
    Public Const SW_YesNo As String = "Yes"
    Public Const MSG_Sample As String = "この機能は試用できません"
    Public REG_KEY As String
    Public REG_KEY1 As String

    Public Sw_Test As Integer
    Public SV_DATE1 As Long
    Public SV_DATE1S As String
    Public SV_DATE1B As String
    Public SV_DATE1C As String
    Public SV_DATE2 As Long
    Public SV_DATE3 As Long
    Public SV_MOJI1 As String
    Public SV_MOJI2 As String
    Public FRM As Form

    ''' <summary>
    ''' Spreadsheet file-format and border/alignment codes, kept as plain integers so they can be
    ''' passed straight through as arguments.
    ''' </summary>
    Public Const xlExcel8 As Integer = 56

    ''' <summary>
    ''' Each constant ending in 1 has a counterpart ending in 2 with larger values, giving two
    ''' alternative layout sets for the picture, canvas, scroll bars, tab strip, tree and form.
    ''' </summary>
    Public Const C_PIC_HEIGHT1 As Integer = 1200
    Public Const C_PIC_WIDTH1 As Integer = 1300
    Public Const C_PIC_HEIGHT2 As Integer = 1200
    Public Const C_PIC_WIDTH2 As Integer = 1300

    Public Const C_CAN_WIDTH1 As Integer = 706
    Public Const C_CAN_HEIGHT1 As Integer = 598
    Public Const C_CAN_WIDTH2 As Integer = 961
    Public Const C_CAN_HEIGHT2 As Integer = 854

    Public Const C_VSC_LEFT1 As Integer = 712
    Public Const C_VSC_HEIGHT1 As Integer = 600
    Public Const C_VSC_LEFT2 As Integer = 963
    Public Const C_VSC_HEIGHT2 As Integer = 856

    Public Const C_HSC_TOP1 As Integer = 682
    Public Const C_HSC_WIDTH1 As Integer = 712
    Public Const C_HSC_TOP2 As Integer = 943
    Public Const C_HSC_WIDTH2 As Integer = 960

    Public Const C_STAB_LEFT1 As Integer = 734
    Public Const C_STAB_LEFT2 As Integer = 985
    Public Const C_STAB_HEIGHT1 As Integer = 620
    Public Const C_STAB_HEIGHT2 As Integer = 860
    Public Const C_STAB_WIDTH1 As Integer = 282
    Public Const C_STAB_WIDTH2 As Integer = 282

    Public Const C_TRE_LEFT1 As Integer = 741
    Public Const C_TRE_TOP1 As Integer = 115
    Public Const C_TRE_HEIGHT1 As Integer = 380
    Public Const C_TRE_WIDTH1 As Integer = 268
    Public Const C_TRE_LEFT2 As Integer = 992
    Public Const C_TRE_TOP2 As Integer = 115
    Public Const C_TRE_HEIGHT2 As Integer = 380
    Public Const C_TRE_WIDTH2 As Integer = 268

    Public Const C_FRM_HEIGHT1 As Integer = 756
    Public Const C_FRM_WIDTH1 As Integer = 1034
    Public Const C_FRM_HEIGHT2 As Integer = 996
    Public Const C_FRM_WIDTH2 As Integer = 1280

    ''' <summary>
    ''' Not a constant despite the prefix; it is a plain Integer that starts at zero.
    ''' </summary>
    Public C_TRE_SA As Integer
    Public Const C_Hyo_PriceCard As Integer = 14

    Public Const xlContinuous As Integer = 1
    Public Const xlEdgeLeft As Integer = 7
    Public Const xlEdgeTop As Integer = 8
    Public Const xlEdgeBottom As Integer = 9
    Public Const xlEdgeRight As Integer = 10

    ' HorizontalAlignment の値
    Public Const xlHAlignCenter As Integer = -4108
    Public Const xlDot As Integer = -4118
    Public Const xlHAlignLeft As Integer = -4131
    Public Const xlHAlignRight As Integer = -4152
    Public Const xlVAlignTop As Integer = -4160

    ''' <summary>
    ''' Connection slots: index 0 serves the garden, field and ridge tables, index 1 serves the
    ''' category and item tables, as used by the Read_ routines below.
    ''' </summary>
    Public sqlDb(3) As MDBDB.MDBDB

    Public DB_File_Name As String
    Public DB_File_Name_Nm As String
    Public sqlCmd As OleDb.OleDbCommand
    ''' <summary>
    ''' Shared datasets that the Read_ routines replace and then set to Nothing after copying rows
    ''' into the tables, so none of them holds data between calls.
    ''' </summary>
    Public datSet0 As DataSet
    Public datSet1 As DataSet
    Public datSet2 As DataSet
    Public datSet3 As DataSet
    Public datSet4 As DataSet
    Public datSet5 As DataSet
    Public strSQL As String
    Public Dir1 As String

    ''' <summary>
    ''' Layouts for native calls declared below; the fields are declared as VB.NET Long, which is 64
    ''' bits wide.
    ''' </summary>
    Public Structure BROWSEINFO
        Dim hwndOwner As Long
        Dim pIDLRoot As Long
        Dim pszDisplayName As Long
        Dim lpszTitle As Long
        Dim ulFlags As Long
        Dim lpfnCallback As Long
        Dim lParam As Long
        Dim iImage As Long
    End Structure

    Public Structure HDITEM
        Dim mask As Long
        Dim cxy As Long
        Dim pszText As Long
        Dim hbm As Long
        Dim cchTextMax As Long
        Dim fmt As Long
        Dim lParam As Long
        Dim iImage As Long
        Dim iOrder As Long
    End Structure

    Public Structure POINTAPI
        Dim X As Long
        Dim Y As Long
    End Structure


    ''' <summary>
    ''' State flags and counters shared between forms; their meaning comes from the code that sets
    ''' and reads them.
    ''' </summary>
    Public Sw_Dai As Integer
    Public Sw_Tyu As Integer
    Public Sw_S_update As Integer
    Public Const C_Hyo_Max As Integer = 12

    Public Sw_New As Integer

    Public Structure OSVERSIONINFO

        Dim dwOSVersionInfoSize As Long
        Dim dwMajorVersion As Long
        Dim dwMinorVersion As Long
        Dim dwBuildNumber As Long
        Dim dwPlatformId As Long
        Dim szCSDVersion As String

    End Structure

    Public C_Over As Long
    Public Buf_i As Long
    Public Buf_j As Long
    Public Buf_k As Long
    Public Up_i As Long
    Public Up_j As Long
    Public Up_k As Long
    Public Cli_i As Long
    Public Cli_j As Long
    Public Cli_k As Long
    Public Dot_i As Long
    Public Dot_j As Long
    Public Dot_k As Long
    Public Dot_Down As POINTAPI
    ''' <summary>
    ''' Scratch point array with slots 0 to 7.
    ''' </summary>
    Public P(7) As POINTAPI
    ''' <summary>
    ''' Drawing scale per axis; Ritu_Set_Rtn sets it for the screen and Chg_Mode_List sets it for
    ''' printing.
    ''' </summary>
    Public C_Pix As Single
    Public C_Piy As Single
    Public C_Left As Long
    Public C_Top As Long
    Public C_Top1 As Long
    Public C_Char_Left As Long
    Public C_Height As Long
    Public C_Font_Name As String
    Public C_Font_Name1 As String
    ''' <summary>
    ''' Declared without a type, so it is an Object; Chg_Mode_Disp stores 6 in it.
    ''' </summary>
    Public C_Font_Size

    Public C_Col_A As Long
    Public C_Col_B As Long
    Public C_Col_C As Long
    ''' <summary>
    ''' Palette slots 1 to 10 are filled in Init_rtn; slot 0 stays zero.
    ''' </summary>
    Public C_Col_X(10) As Long
    Public PP_Width As Long
    Public PP_Height As Long
    Public PP_Dummy As Long
    Public PP_Size As Long
    Public PP_Tate As Long
    Public PP_Test As Long
    Public Sw_Next As Integer
    Public Sw_Menu As Integer
    Public Sw_Menu_Old As Integer
    Public Sw_HyoNo As Integer
    Public Sw_HyoName As String
    Public Sw_Para As String
    Public Sw_Insatu As Integer
    Public Sw_HyoKbn As Integer
    Public Sw_Chg As Integer
    Public Sw_Sel As Integer
    Public Sw_SelPop As Integer
    Public Sw_Yuka As Integer
    Public Sw_Tana As Integer
    Public Sw_usiro As Integer
    Public Sw_Syohin As Integer
    Public Sw_INV As Integer
    Public Sw_Dansuu As Integer
    Public Sw_Dansuu_Old As Integer
    Public Sw_Drag As Integer
    Public Sw_Drag_Tana As Integer
    Public Sw_update As Integer
    Public Sw_Syo_update As Integer
    Public Sw_Mak_update As Integer
    Public Sw_Dai_update As Integer
    Public Sw_Tyu_update As Integer
    Public Sw_Pop_update As Integer
    Public Sw_Tin_update As Integer
    Public Sw_Sort As Integer
    Public Sw_Dens As Integer
    Public Sw_Dens_Reg As Integer
    Public Sw_Ritu As Integer
    Public Sw_Ritu_Reg As Integer
    Public Sw_Suffix As String
    Public Sw_Csv As Integer
    Public Sw_Rc As Long
    Public Sw_toroku As Integer
    Public sw_End As Integer
    Public Sw_end_rec As Integer
    Public Sw_debug As Integer
    Public Sw_Path As String
    Public Sw_PathW As String
    Public Sw_PathX As String
    Public Sw_Mas As Integer
    Public Sw_MasFile As String
    Public Sw_DatPath As String
    Public Sw_PicPath As String
    Public Sw_PrgPath As String
    Public Sw_BarCode As Integer
    Public Sw_Bumon As Integer
    Public Sw_Bum1 As Integer
    Public Sw_Bum2 As Integer
    Public Sw_OK As Integer
    Public Sw_Read As Integer
    Public Sw_Init As Integer
    Public Sw_Init_Comb As Integer
    Public Sw_Err_Msg As String
    Public Sw_Click_Count As Integer
    Public Sw_Hira As Integer
    Public Sw_Err As Integer
    Public Sw_Left As Integer
    Public Sw_Cansel As Integer
    Public Sw_Detail As Integer
    Public Sw_Folder As Integer
    Public Sw_Head As Integer
    Public Sw_Size As Integer
    Public Sw_Size_Save As Integer
    Public Sw_Kensuu As Integer
    Public Sw_Kensuu1 As Integer
    Public Sw_Kensuu_Save As Integer
    Public Sw_BackColor As Long
    Public Sw_BackColor3D As Long
    Public Sw_Color As Long
    Public Sw_Sozai As String
    Public Sw_ABC_A As Long
    Public Sw_ABC_B As Long
    Public Sw_ABC As Integer
    Public Sw_G_Wide As Long
    Public Sw_G_Sokohei As Long
    Public Sw_G_Sokocol As Long
    Public Sw_T_ItaCol As Long
    Public Sw_T_Height As Long
    Public Sw_T_Oku As Long
    Public Sw_T_Itaatu As Long
    Public Sw_Preview As Integer
    Public Sw_Hin_Gyo As Integer
    Public Sw_Bairitu As Integer
    Public Sw_Gyokan As Integer
    Public Sw_Gyokan1 As Integer
    Public Sw_Gyokan2 As Integer
    Public Sw_Jikai As Integer
    Public Sw_Kidou_Menu As Integer
    Public Sw_Help As Integer
    Public Sw_Help_No As Integer
    Public Sw_Drop As Integer
    Public Sw_Opt1 As Integer
    Public Sw_Opt2 As Integer
    Public Sw_Opt3 As Integer
    Public Sw_Excel As Integer
    Public Sw_Hika_file As String
    Public Sw_Hikaku As Integer
    Public Sw_Hika_flag As Integer
    Public Sw_Slist As Integer
    Public Sw_DATE As Integer
    Public Sw_ROW As Integer
    Public Sw_Rensaku As Integer
    Public Sw_Gamen As Integer
    Public Sw_KikanY As Integer

    Public SV_PicPath As String
    Public SV_Path As String
    Public SV_PopPath As String
    Public SV_Suffix As String
    Public SV_BackColor As Long
    Public SV_ABC_A As Long
    Public SV_ABC_B As Long

    ''' <summary>
    ''' Working values for the frame being laid out; Edit_Hinmei_Rtn reads ww_jan, ww_WakuWide,
    ''' ww_WakuHeight, ww_SDay, ww_EDay and ww_FontNum from this block.
    ''' </summary>
    Public ww_Top As Long
    Public ww_jan As String
    Public ww_PopFile As String
    Public ww_WakuWide As Long
    Public ww_WakuHeight As Long
    Public ww_Hin_Jan As Long
    Public ww_soko As Long
    Public ww_Yuka As Long
    Public ww_Mojisuu As Long
    Public WW_Face As Long
    Public ww_dan As Long
    Public ww_okusuu As Long
    Public ww_G_value As Long
    Public ww_G_value_OP As Long
    Public WW_HABA As Long
    Public ww_Sel_Tana As Long
    Public ww_Check As String
    Public ww_FontNum As Long
    Public ww_FontNum1 As Long
    Public ww_C_Left As Long
    Public ww_AutoSave As Long
    Public ww_AutoTimer As Long
    Public ww_TimerInt As Long
    Public Sw_Undo As Long
    Public Sw_Repaint As Long
    Public ww_Tin_Sage As Long
    Public ww_Tin_Taka As Long
    Public ww_Tin_Men As Long
    Public ww_HabaKei As Long
    Public ww_Yohaku As Long
    Public ww_Barcode As Long
    Public ww_Enter As Long
    Public ww_DayPrint As Long
    Public ww_B_value As Long
    Public ww_PageNow As Long
    Public ww_Renzoku As Long
    Public ww_Tijime As Long
    Public ww_TWide As Long

    Public Pnt_Old(4) As POINTAPI
    Public Pnt_Down(4) As POINTAPI
    Public Pot_ix As Long
    Public pLeft As Long
    Public pTop As Long
    Public pWidth As Long
    Public pHeight As Long
    Public pRight As Long
    Public pBottom As Long

    Public ww_Shape2_W As Long
    Public ww_Shape2_H As Long
    Public Xritu As Single


    Public textWriter As StreamWriter

    Public ww_Panel As Long
    Public ww_Syohin As Long
    Public ww_SyohinName() As String
    Public ww_Pop As Long
    Public ww_PopName() As String
    Public ww_Mesh As Long
    Public ww_Seq As Long
    Public lWidth As Long
    Public lHeight As Long
    Public lOku As Long
    Public zeroX As Single
    Public zeroY As Single
    Public zeroZ As Single
    Public nextX As Single
    Public nextY As Single
    Public nextZ As Single
    Public nextY1 As Single
    Public sX As Single
    Public sY As Single
    Public sZ As Single

    Public ww_IX As Long
    Public ww_Hat_Sta As Long
    Public WW_Hat_End As Long
    Public WW_MS_X As Long
    Public WW_MS_Y As Long
    Public ww_Teikyo As Long
    Public ww_SDay As Long
    Public ww_EDay As Long
    ''' <summary>
    ''' Output lines of Edit_Hinmei_Rtn, slots 0 to 20; slot 0 is cleared but never written with
    ''' text.
    ''' </summary>
    Public ww_Hinmei(20) As String

    Public fnt As Font
    Public fnt9 As Font
    Public fnt11 As Font
    Public fnt14 As Font
    Public fnt16 As Font
    Public fntX As Font


    ''' <summary>
    ''' One field's record; Read_Gon_Rtn fills the ID, name, width, ridge height, colour and count,
    ''' and Read_Tana_Rtn overwrites Dansuu and Height from the ridge rows.
    ''' </summary>
    Public Structure HatREC          '菜園マスタ
        Dim GonNo As Integer                           '畑ＩＤ
        Dim GonMei As String                           '畑名
        Dim Wide As Long                           '幅(ｃｍ)
        Dim Height As Long                         '高さ(ｃｍ)
        Dim Sokohei As Long                        '畝高さ(ｃｍ)
        Dim Sokocol As Long                        '畝色
        Dim Dansuu As Long                         '反数
        Dim X1 As Long
        Dim X2 As Long
        Dim Y1 As Long
        Dim Y2 As Long
    End Structure
    ''' <summary>
    ''' Slots 1 to 30 hold the fields; slot 0 is never filled by the readers, and Hat_max counts the
    ''' used slots.
    ''' </summary>
    Public HatTbl(30) As HatREC
    Public Hat_max As Long
    Public UriName As String
    Public TenName As String
    Public WHatTbl As HatREC
    Public Hat_now As Long
    Public Hat_ix As Long
    Public Hat_Sta As Long
    Public Hat_End As Long
    Public Hat_Select As Long
    Public Bum_Sta As Long
    Public Bum_End As Long


    Public UriNameW As String
    Public TenNameW As String
    Public PopNameW As String
    Public JanCodeW As String
    Public JanStartW As String
    Public JanEndW As String

    Public ON_text(30) As String
    Public MasName As String
    Public NameStartW As String

    ''' <summary>
    ''' One ridge's record; Read_Tana_Rtn stores the ridge width in Height, the ridge height in Oku
    ''' and the gap in Itaatu.
    ''' </summary>
    Public Structure UneREC          '畝台帳
        Dim ItaCol As Long
        Dim BackCol As Long
        Dim Height As Long                        '長さ
        Dim Wide As Long                   '幅
        Dim Over As Long
        Dim Oku As Long
        Dim Itaatu As Long
        Dim Senyuu As Long
        Dim Y1 As Long
        Dim Y2 As Long
        Dim X1 As Long
        Dim X2 As Long
    End Structure
    ''' <summary>
    ''' Une_max is indexed by field and UneTbl by field then ridge number; ridge numbers read from
    ''' the database must lie between 0 and 20 to fit.
    ''' </summary>
    Public Une_max(30) As Long
    Public UneTbl(30, 20) As UneREC
    Public Une_maxmax As Long
    Public Une_now As Long
    Public Une_ix As Long
    Public Une_sel As Long
    Public WUneTbl As UneREC

    Public Structure KukREC          '畝内区間台帳
        Dim Jan As String                         '品名コード
        Dim Height As Long                        '高さ(ｃｍ)
        Dim Wide As Long                   '幅(ｃｍ)
        Dim Oku As Long                    '奥行(ｃｍ)
        Dim Pic As String                     '写真PATH
        Dim X1 As Long
        Dim Y1 As Long
        Dim X2 As Long
        Dim Y2 As Long
        Dim Hinmei As String
        Dim Umu As Integer
        Dim Dai As Long
        Dim Tyu As Long
        Dim SyoCol As Long
        Dim Sday As Long
        Dim Eday As Long
        Dim Rensaku As Long
        Dim Hiryo As String
        Dim Noyaku As String
        Dim Memo As String
        Dim Yobi1 As String
        Dim Yobi2 As String
        Dim Yobi3 As String
        Dim ID As Long
        Dim IX1 As Long
        Dim IX2 As Long
        Dim IX3 As Long
        Dim Teikyo As String
        Dim Comment As String
    End Structure

    Public Kuk_maxmax As Integer
    Public Kuk_now As Integer
    Public Kuk_ix As Integer
    Public WKukTbl As KukREC
    Public KukTblA() As KukREC
    Public TinA_max As Integer
    ''' <summary>
    ''' Sections indexed by field, ridge and section number, up to 50 per ridge; Kuk_max holds the
    ''' count for each field and ridge pair.
    ''' </summary>
    Public KukTbl(30, 20, 50) As KukREC
    Public DSP_KukTbl() As KukREC
    Public DSP_Kuk_max As Integer
    Public Kuk_max(30, 20) As Integer
    ''' <summary>
    ''' Second copy with the same shape as KukTbl and Kuk_max, so a whole plan can be held aside and
    ''' restored.
    ''' </summary>
    Public SV_KukTbl(30, 20, 50) As KukREC
    Public SV_Kuk_max(30, 20) As Integer
    ''' <summary>
    ''' First index runs 0 to 1 only, so two plans can be held side by side.
    ''' </summary>
    Public HikTbl(1, 20, 50) As KukREC
    Public Hik_max(1, 20) As Integer

    Public Const CC_Font_Max As Integer = 10
    ''' <summary>
    ''' Point sizes in slots 0 to 10; ww_FontNum and ww_FontNum1 are indices into this table, so
    ''' they must stay within 0 to 10.
    ''' </summary>
    Public CC_Font(CC_Font_Max) As Integer
    Public Rensaku_max As Integer

    Public Structure SyoREC                         '品目台帳
        Dim Jan As String                       'ＪＡＮコード
        Dim Hinmei As String                    '品名
        Dim Kana As String                       '品名Ｋ
        Dim Height As Long                    '高さ(ｃｍ)
        Dim Wide As Long                   '幅(ｃｍ)
        Dim Oku As Long                    '奥行(ｃｍ)
        Dim Pic As String                       '写真PATH
        Dim Make As Long                      'メーカー
        Dim Dai As Long                         '大分類
        Dim Tyu As Long                           '中分類
        Dim Umu As Integer
        Dim SyoCol As Long
        Dim Kday As Long
        Dim Rensaku As Long
        Dim Teikyo As Long
        Dim Comment As String
    End Structure


    ''' <summary>
    ''' Grown one slot per row by Read_Syo_Rtn with ReDim Preserve; slot 0 is unused and Syo_max is
    ''' the last filled slot.
    ''' </summary>
    Public SyoTbl() As SyoREC
    Public Syo_max As Long
    Public Syo_now As Long
    Public Syo_kin As Long
    Public Syo_suu As Long
    Public Syo_ara As Long
    Public Syo_ken As Long
    Public Syo_kin_A As Long
    Public Syo_kin_B As Long
    Public Syo_suu_A As Long
    Public Syo_suu_B As Long
    Public Syo_ara_A As Long
    Public Syo_ara_B As Long

    Public Structure BumREC
        Dim Use As Integer
        Dim Bum As Long
        Dim Bummei As String
        Dim kensuu As Long
    End Structure
    ''' <summary>
    ''' Both category tables start at index 1; Read_Dai_Rtn fills DaiTbl and Zero_Dai_Rtn shrinks
    ''' both back to two slots.
    ''' </summary>
    Public DaiTbl() As BumREC
    Public Dai_max As Long
    Public Dai_now As Long
    Public TyuTbl() As BumREC
    Public Tyu_max As Long
    Public Tyu_now As Long

    Public Structure MakREC
        Dim code As Long
        Dim Makmei As String
        Dim kensuu As Long
    End Structure
    Public MakTbl() As MakREC
    Public Mak_max As Long
    Public Mak_now As Long
    Public WMakTbl() As MakREC
    Public WMak_max As Long

    Public Structure BarREC
        Dim XX As Long
        Dim YY As Long
        Dim StepX As Long
        Dim StepY As Long
        Dim MaxX As Integer
        Dim MaxY As Integer
        Dim MakerX As Long
        Dim MakerY As Long
        Dim SnameX As Long
        Dim SnameY As Long
        Dim Sname1X As Long
        Dim Sname1Y As Long
        Dim BarX As Long
        Dim BarY As Long
        Dim CodeX As Long
        Dim CodeY As Long
        Dim KinX As Long
        Dim KinY As Long
        Dim YenX As Long
        Dim YenY As Long
        Dim HtenX As Long
        Dim HtenY As Long
        Dim HtaiX As Long
        Dim HtaiY As Long
        Dim PicX As Long
        Dim PicY As Long
        Dim BumX As Long
        Dim BumY As Long
        Dim ScodeX As Long
        Dim ScodeY As Long
        Dim Font As Long
    End Structure
    Public Bar_max As Integer
    ''' <summary>
    ''' Slots 0 to 10; Bar_max tells how many are in use.
    ''' </summary>
    Public BarTbl(10) As BarREC

    Public Structure PopREC
        Dim PopFile As String
        Dim Height As Long
        Dim Wide As Long
        Dim Pic As String
        Dim Umu As Integer
    End Structure
    Public PopTbl() As PopREC
    Public Pop_max As Long
    Public Pop_now As Long

    Public Structure PotREC          '鉢内区間台帳
        Dim PopFile As String                     'ポップファイル名
        Dim Height As Long                        '高さ(ｃｍ)
        Dim Wide As Long                   '幅(ｃｍ)
        Dim Pic As String                     '写真PATH
        Dim X1 As Long
        Dim Y1 As Long
        Dim X2 As Long
        Dim Y2 As Long
        Dim Umu As Integer
        Dim Pos As Long
    End Structure
    ''' <summary>
    ''' Same three-level shape as KukTbl, with Pot_max holding the count per field and ridge.
    ''' </summary>
    Public PotTbl(30, 20, 50) As PotREC
    Public Pot_max(30, 20) As Integer
    Public Pot_maxmax As Integer
    Public Pot_now As Integer
    Public BdatTbl() As BdatREC

    Public Structure BdatREC
        Dim Maker As String
        Dim Sname As String
        Dim Bar As String
        Dim Jan As String
        Dim Pic As String
        Dim Kin As String
        Dim Scode As String
        Dim Hten As String
        Dim Htai As String
        Dim Bum1 As Long
        Dim Bum2 As Long
    End Structure
    Public Bdat_max As Long
    Public MdbTbl() As MdbREC
    Public Mdb_max As Long
    Public SlistTbl() As SlistREC
    Public Slist_max As Long
    Public Slist_now As Long
    Public Slist_EOF As Long

    Public Structure MdbREC
        Dim Tenpo As String                         'テンポ名
        Dim Uriba As String                        '売り場名
        Dim FileN As String                   'ファイル名
    End Structure

    Public Structure SlistREC
        Dim StartJan As String                         '開始コードコード
        Dim EndJan As String                        '終了コードコード
    End Structure

    Public Structure BunREC
        Dim Bum As Long
        Dim Bummei As String
        Dim Menseki As Long
        Dim Jyuni As Long
    End Structure

    Public BunTbl() As BunREC
    Public Bun_max As Integer

    ''' <summary>
    ''' Windows INI-file functions; the A aliases take ANSI strings, and the read functions return
    ''' the number of characters copied.
    ''' </summary>
    Public Declare Function GetPrivateProfileInt Lib "kernel32" Alias "GetPrivateProfileIntA" _
       (ByVal lpApplicationName As String, _
        ByVal lpKeyName As String, _
        ByVal nDefault As Long, _
        ByVal lpFileName As String) As Long

    Public Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" _
       (ByVal lpApplicationName As String, _
        ByVal lpKeyName As String, _
        ByVal lpDefault As String, _
        ByVal lpReturnedString As String, _
        ByVal nSize As Long, _
        ByVal lpFileName As String) As Long

    Public Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" _
       (ByVal lpApplicationName As String, _
        ByVal lpKeyName As String, _
        ByVal lpString As String, _
        ByVal lpFileName As String) As Long

    Public Declare Function SetWindowPos Lib "user32" _
       (ByVal hwnd As Long, _
        ByVal hWndInsertAfter As Long, _
        ByVal X As Long, _
        ByVal Y As Long, _
        ByVal cx As Long, _
        ByVal cy As Long, _
        ByVal wFlags As Long) As Long

    Public Declare Function ExitWindows Lib "user32" _
       (ByVal dwReserved As Long, _
        ByVal uReturnCode As Long) As Long

    Public Declare Function WinHelp Lib "user32" _
            Alias "WinHelpA" _
            (ByVal hwnd As Long, _
             ByVal lpHelpFile As String, _
             ByVal wCommand As Long, _
             ByVal dwData As Long) As Long


    ''' <summary>
    ''' SendMessageAny and SendMessage below bind the same native entry point with the same
    ''' signature, so either name gives the same call.
    ''' </summary>
    Public Declare Function SendMessageAny Lib "user32" Alias "SendMessageA" _
     (ByVal hwnd As Long, ByVal wMsg As Long, _
      ByVal wParam As Long, ByVal lParam As String) As Long

    Public Declare Function MoveWindow Lib "user32" _
       (ByVal hwnd As Long, _
        ByVal X As Long, _
        ByVal Y As Long, _
        ByVal nWidth As Long, _
        ByVal nHeight As Long, _
        ByVal bRepaint As Long) As Long


    ''' <summary>
    ''' Stands in for the native Sleep so existing callers keep working; Thread.Sleep takes an
    ''' Integer, so a value outside that range fails in the narrowing conversion.
    ''' </summary>
    Public Sub Sleep(ByVal dwMilliseconds As Long)
        System.Threading.Thread.Sleep(dwMilliseconds)
    End Sub
    ''' <summary>
    ''' Bitmap-to-JPEG conversion and barcode drawing come from native libraries that must sit where
    ''' Windows can find them; each call takes a device context handle.
    ''' </summary>
    Public Declare Function SavetoJPEG Lib "SaveJPG.DLL" _
        (ByVal bmpf As String, ByVal jpgf As String, _
        ByVal Value As Byte, ByVal Prgrs As Boolean) As Integer

    Public Declare Function BarcodeDisplay Lib "ua_barcd.dll" (ByVal bar_buf As String, ByVal X As Integer, ByVal Y As Integer, ByVal width As Integer, ByVal Height As Integer, ByVal haba As Integer, ByVal HDC As Long) As Integer
    Public Declare Function GetBarcodeWidth Lib "ua_barcd.dll" (ByVal bar_buf As String, ByVal haba As Integer, ByVal HDC As Long) As Integer
    Public Declare Function BarcodeDisplay2 Lib "ua_barcd.dll" (ByVal bar_buf As String, ByVal X As Integer, ByVal Y As Integer, ByVal bar_margin As Integer, ByVal Height As Integer, ByVal haba As Integer, ByVal HDC As Long) As Integer
    Public Declare Function BarcodeCopy Lib "ua_barcd.dll" (ByVal bar_buf As String, ByVal bar_margin As Integer, ByVal Height As Integer, ByVal haba As Integer, ByVal HDC As Long) As Integer
    Public Declare Function BarcodeFileOut Lib "ua_barcd.dll" (ByVal bar_buf As String, ByVal filename As String, ByVal bar_margin As Integer, ByVal Height As Integer, ByVal haba As Integer, ByVal HDC As Long) As Integer
    Public Declare Function SendMessage Lib "user32" Alias "SendMessageA" _
            (ByVal hwnd As Long, ByVal wMsg As Long, _
             ByVal wParam As Long, ByVal lParam As String) As Long

    Public Declare Function GetVersion Lib "kernel32" () As Long

    ''' <summary>
    ''' Folder picker calls: the ID list returned by SHBrowseForFolder is turned into a path with
    ''' SHGetPathFromIDList and must then be released with CoTaskMemFree.
    ''' </summary>
    Public Declare Function SHBrowseForFolder Lib "shell32.dll" (lpBI As BROWSEINFO) As Long
    Public Declare Function SHGetPathFromIDList Lib "shell32.dll" (ByVal pidl As Long, ByVal pszPath As String) As Long
    Public Declare Sub CoTaskMemFree Lib "ole32.dll" (ByVal pv As Long)

    ''' <summary>
    ''' GDI fill calls; a brush from CreateSolidBrush must be selected into the context before
    ''' filling, and freed with DeleteObject afterwards.
    ''' </summary>
    Public Declare Function FloodFill Lib "gdi32" Alias "FloodFill" (ByVal HDC As Long, ByVal X As Long, ByVal Y As Long, ByVal lColor As Long) As Long
    Public Declare Function CreateSolidBrush Lib "gdi32" (ByVal lColor As Long) As Long
    Public Declare Function SelectObject Lib "gdi32" (ByVal HDC As Long, ByVal hObject As Long) As Long
    Public Declare Function DeleteObject Lib "gdi32" (ByVal hObject As Long) As Long
    Public Declare Function ExtFloodFill Lib "gdi32" (ByVal hdc As Long, ByVal x As Long, ByVal y As Long, ByVal crColor As Long, ByVal wFillType As Long) As Long

    Public Declare Function HtmlHelp Lib "hhctrl.ocx" Alias "HtmlHelpA" (ByVal hwndCaller As Long, ByVal pszFile As String, ByVal uCommand As Long, ByVal dwData As String) As Long

    Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As Long, ByVal lpVerb As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Long) As Long

    Public Declare Function GetMenu Lib "user32" (ByVal hwnd As Long) As Long
    Public Declare Function GetSubMenu Lib "user32" (ByVal hMenu As Long, ByVal nPos As Long) As Long
    Public Declare Function GetMenuItemID Lib "user32" (ByVal hMenu As Long, ByVal nPos As Long) As Long
    Public Declare Function ModifyMenu Lib "user32" Alias _
    "ModifyMenuA" (ByVal hMenu As Long, ByVal nPosition As Long, _
      ByVal wFlags As Long, ByVal wIDNewItem As Long, _
      ByVal lpString As String) As Long
    Public Declare Function GetVersionExA Lib "kernel32" (lpVersionInformation As OSVERSIONINFO) As Integer
    Public Declare Function WritePDFImage Lib "pdftool.dll" (ByVal OpenFileName As String, ByVal SaveFileName As String) As Long

    ''' <summary>
    ''' Filled by Read_Font_Rtn from slot 1 upward, with ww_Font_Max as the count.
    ''' </summary>
    Public ww_FontTbl() As String
    Public ww_Font_Max As Long

    ''' <summary>
    ''' Filled by Read_Printer_Rtn from slot 1; ww_Print_Def is the slot of the default printer, or
    ''' 0 when none is marked.
    ''' </summary>
    Public ww_PrintTbl() As String
    Public ww_Print_Max As Long
    Public ww_Print_Def As Long
    Private Const DEFAULT_MARGIN As Integer = 220
    Public ww_MdbTime As Long


    Public rc As Long

    Public ND_Hinmei As String
    Public ND_Make As Long
    Public ND_Makmei As String
    Public ND_ix As Long
    Public ND_FileN As String
    Public ND_PopName As String
    Public Buf As String
    Public ND1_Tenmei As String
    Public ND1_Uriba As String
    Public ND1_FileN As String
    Public ND2_Tenmei As String
    Public ND2_Uriba As String
    Public ND2_FileN As String
    Public ND2_Ope As String
    Public ND3_FileN As String

    Public MyTop As String
    Public MyLeft As String
    Public MyName As String
    Public MyKey As String
    Public MyPic As String
    Public My_Ritu As String
    Public MyUser As String
    Public MyPath(5) As String
    Public FileName1 As String
    Public FileName2 As String
    Public FileNameX As String
    Public DataFile1 As String
    Public DataFile2 As String
    Public DataName As String
    Public NOW_FileName As String
    Public NOW_FileNameM As String
    Public Const My_PgName As String = "TanaMgc"
    Public FileName_HLP As String
    Public FileName_NAVI As String
    Public FileName_PAT As String
    Public FileName_POP As String
    Public Plan_Code As String
    Public Plan_Name As String
    Public Plan_Date1 As String
    Public Plan_Date2 As String

    ''' <summary>
    ''' Shared loop counters used by many routines in this module; Edit_Hinmei_Rtn and
    ''' Read_Printer_Rtn shadow only some of them with locals.
    ''' </summary>
    Public i As Long
    Public j As Long
    Public k As Long
    Public l As Long
    Public m As Long
    Public ii As Long
    Public jj As Long
    Public Tana_x_now As Integer
    Public Tana_y_now As Integer
    Public Tin_x_now As Integer
    Public Tin_y_now As Integer
    Public Tin_z_now As Integer
    Public sv_G_Left As Long
    Public sv_G_Top As Long
    Public sv_G_Width As Long
    Public sv_G_height As Long
    Public MaxPageCount As Long

    ''' <summary>
    ''' Colours are in 0x00BBGGRR order as GDI expects, so &amp;H8080FF has the red byte at FF and
    ''' gives a light red.
    ''' </summary>
    Public Const gRed As Integer = &H8080FF
    Public Const gYellow As Integer = &H80FFFF
    Public Const gGreen As Integer = &H80FF80
    Public Const gBlue As Integer = &HFF8080
    Public Const gTuti As Integer = &H71A9CC
    Public Const gUne As Integer = &H4C83AA
    Public intRow As Integer
    Public intCol As Integer

    Private Const HELP_TAB As Integer = &HF
    Public Const HWND_BROADCAST As Integer = &HFFFF
    Public Const WM_WININICHANGE As Integer = &H1A
    Public Const WM_SETREDRAW As Integer = &HB
    Public Const CSIDL_DESKTOP As Integer = 0
    Public Const BIF_RETURNONLYFSDIRS As Integer = 1
    Public Const MAX_PATH As Integer = 260
    Public Const HH_DISPLAY_TOPIC As Integer = 0
    Public Const HH_HELP_CONTEXT As Integer = &HF

    ''' <summary>
    ''' Virtual-key codes for the keyboard and mouse buttons, from Backspace up to F10.
    ''' </summary>
    Public Const KEY_LBUTTON As Integer = &H1
    Public Const KEY_RBUTTON As Integer = &H2
    Public Const KEY_CANCEL As Integer = &H3
    Public Const KEY_MBUTTON As Integer = &H4
    Public Const KEY_BACK As Integer = &H8
    Public Const KEY_TAB As Integer = &H9
    Public Const KEY_CLEAR As Integer = &HC
    Public Const KEY_RETURN As Integer = &HD
    Public Const KEY_SHIFT As Integer = &H10
    Public Const KEY_CONTROL As Integer = &H11
    Public Const KEY_MENU As Integer = &H12
    Public Const KEY_PAUSE As Integer = &H13
    Public Const KEY_CAPITAL As Integer = &H14
    Public Const KEY_ESCAPE As Integer = &H1B
    Public Const KEY_SPACE As Integer = &H20
    Public Const KEY_PRIOR As Integer = &H21
    Public Const KEY_NEXT As Integer = &H22
    Public Const KEY_END As Integer = &H23
    Public Const KEY_HOME As Integer = &H24
    Public Const KEY_LEFT As Integer = &H25
    Public Const KEY_UP As Integer = &H26
    Public Const KEY_RIGHT As Integer = &H27
    Public Const KEY_DOWN As Integer = &H28
    Public Const KEY_SELECT As Integer = &H29
    Public Const KEY_PRINT As Integer = &H2A
    Public Const KEY_EXECUTE As Integer = &H2B
    Public Const KEY_SNAPSHOT As Integer = &H2C
    Public Const KEY_INSERT As Integer = &H2D
    Public Const KEY_DELETE As Integer = &H2E
    Public Const KEY_HELP As Integer = &H2F
    Public Const KEY_PF01 As Integer = &H70
    Public Const KEY_PF02 As Integer = &H71
    Public Const KEY_PF03 As Integer = &H72
    Public Const KEY_PF04 As Integer = &H73
    Public Const KEY_PF05 As Integer = &H74
    Public Const KEY_PF06 As Integer = &H75
    Public Const KEY_PF07 As Integer = &H76
    Public Const KEY_PF08 As Integer = &H77
    Public Const KEY_PF09 As Integer = &H78
    Public Const KEY_PF10 As Integer = &H79

    ''' <summary>
    ''' MsgBox style bits and return codes; styles are added together, for example MB_YESNO +
    ''' MB_ICONQUESTION gives 36.
    ''' </summary>
    Public Const MB_OK As Integer = 0
    Public Const MB_OKCANCEL As Integer = 1
    Public Const MB_ABORTRETRYIGNORE As Integer = 2
    Public Const MB_YESNOCANCEL As Integer = 3
    Public Const MB_YESNO As Integer = 4
    Public Const MB_RETRYCANCEL As Integer = 5
    Public Const MB_ICONSTOP As Integer = 16
    Public Const MB_ICONQUESTION As Integer = 32
    Public Const MB_ICONEXCLAMATION As Integer = 48
    Public Const MB_ICONINFORMATION As Integer = 64
    Public Const MB_APPLMODAL As Integer = 0
    Public Const MB_DEFBUTTON1 As Integer = 0
    Public Const MB_DEFBUTTON2 As Integer = 256
    Public Const MB_DEFBUTTON3 As Integer = 512
    Public Const MB_SYSTEMMODAL As Integer = 4096

    Public Const IDOK As Integer = 1
    Public Const IDCANCEL As Integer = 2
    Public Const IDABORT As Integer = 3
    Public Const IDRETRY As Integer = 4
    Public Const IDIGNORE As Integer = 5
    Public Const IDYES As Integer = 6
    Public Const IDNO As Integer = 7

    Public Const MF_STRING As Long = 0
    Public Const MF_BITMAP As Long = 4
    Public Const MF_OWNERDRAW As Long = 256

    Public Const SB_LINEUP As Integer = 0
    Public Const SB_LINEDOWN As Integer = 1

    ''' <summary>
    ''' Shared pens, two units wide, created once when the module loads and reused by every caller.
    ''' </summary>
    Public penRed As New System.Drawing.Pen(System.Drawing.Color.Red, 2)
    Public penLime As New System.Drawing.Pen(System.Drawing.Color.Lime, 2)
    Public penYellow As New System.Drawing.Pen(System.Drawing.Color.Yellow, 2)
    Public penMagenta As New System.Drawing.Pen(System.Drawing.Color.Magenta, 2)

    ''' <summary>
    ''' Returns the default for Nothing, DBNull, or a value whose trimmed text is empty, and
    ''' otherwise returns the value itself unchanged: " 5 " comes back as " 5 ", and "  " gives the
    ''' default.
    ''' </summary>
    Function ToObj(objHenkan As Object, strDef As Object) As Object
        'ヌルまたは空ならデフォルト文字列を返す
        If Not IsNothing(objHenkan) Then
            If IsDBNull(objHenkan) Then Return strDef
            If Trim(objHenkan) <> "" Then
                Return objHenkan
            End If
        End If
        Return strDef
    End Function
    ''' <summary>
    ''' Mono parses what is typed as the type of the cell's value and keeps the old number when the
    ''' text is empty or not a whole number. Held as text, each cell takes what is typed, as in
    ''' Windows Forms, and the registration screens' OK reads it with CNull and Val.
    ''' </summary>
    Public Sub Grid_Text_Rtn(ByVal grid As DataGridView)
        For Each row As DataGridViewRow In grid.Rows
            For Each cell As DataGridViewCell In row.Cells
                ' The null-conditional operator leaves a cell that holds Nothing as Nothing
                ' instead of turning it into a string.
                cell.Value = cell.Value?.ToString()
            Next cell
        Next row
    End Sub
    ''' <summary>
    ''' Works exactly like ToObj; all of the Read_ routines use this name to turn database nulls
    ''' into 0 or "" before storing into the typed tables.
    ''' </summary>
    Function CNull(objHenkan As Object, strDef As Object) As Object
        'ヌルまたは空ならデフォルト文字列を返す
        If Not IsNothing(objHenkan) Then
            If IsDBNull(objHenkan) Then Return strDef
            If Trim(objHenkan) <> "" Then
                Return objHenkan
            End If
        End If
        Return strDef
    End Function
    ''' <summary>
    ''' Puts the stack trace first and the message after it, separated by a CR LF pair.
    ''' </summary>
    Public Function ErrorMessage(ByVal ex As Exception) As String
        Return ex.StackTrace & vbCrLf & ex.Message


    End Function
    ''' <summary>
    ''' Must run before anything else that reads the settings, fonts or colours declared here. It
    ''' reads each value from the per-user VB settings store under REG_KEY and section "SpMain" or
    ''' "SpPrint", and writes a default back when the value is missing. It then works out the trial
    ''' state, SV_DATE1 and the elapsed-day count SV_DATE3, may create the standard folders, and
    ''' finally builds the shared fonts.
    ''' </summary>
    Public Sub Init_rtn()
        Dim Myday As String
        Dim Myketa As String
        Dim targetDate As Date
        Dim todayDate As Date
        Dim exprival As String
        Dim exprimonth As String
        Dim Kikan As System.TimeSpan
        Dim yyyy As Integer
        Dim mm As Integer
        Dim dd As Integer
        Dim Kensaku As String
        Dim Kijunbi As String

        ' The trial key compared below is built from these two string literals joined together.
        Kijunbi = "19940605"
        Myday = "59"
        exprimonth = "20110701"
        REG_KEY = "Saiplan"
        REG_KEY1 = "Software\Saiplan\"
        exprival = "60"
        Myketa = exprival & Myday
        ' Form Framework Code
        Sw_Folder = 0
        Sw_Detail = 0
        Sw_Init_Comb = 0
        NOW_FileName = ""
        NOW_FileNameM = ""

        Sw_Gamen = 0

        ' A window position stored as "0" is replaced with 100 in the store, but the variables
        ' still hold "0" for this run.
        MyLeft = GetSetting(REG_KEY, "SpMain", "Left", "0")
        MyTop = GetSetting(REG_KEY, "SpMain", "Top", "0")
        If MyLeft = "0" Then
            SaveSetting(REG_KEY, "SpMain", "Left", "100")
        End If
        If MyTop = "0" Then
            SaveSetting(REG_KEY, "SpMain", "Top", "100")
        End If

        ' A missing path is stored as a single space, which is why Path1 also treats " " as empty.
        MyPath(1) = GetSetting(REG_KEY, "SpMain", "Path1", "")
        If MyPath(1) = "" Or MyPath(1) = " " Then
            SaveSetting(REG_KEY, "SpMain", "Path1", " ")
        End If
        MyPath(2) = GetSetting(REG_KEY, "SpMain", "Path2", "")
        If MyPath(2) = "" Then
            SaveSetting(REG_KEY, "SpMain", "Path2", " ")
        End If
        MyPath(3) = GetSetting(REG_KEY, "SpMain", "Path3", "")
        If MyPath(3) = "" Then
            SaveSetting(REG_KEY, "SpMain", "Path3", " ")
        End If


        ' Both MyPath(0) and DB_File_Name come from the same "Path" value, and nothing is done
        ' here when it is empty.
        MyPath(0) = GetSetting(REG_KEY, "SpMain", "Path", "")
        DB_File_Name = GetSetting(REG_KEY, "SpMain", "Path", "")
        If DB_File_Name = "" Then
        End If

        My_Ritu = GetSetting(REG_KEY, "SpMain", "Ritu", "")
        ' A ratio of "" or "0" becomes 4, which Ritu_Set_Rtn turns into a scale of 4 * 0.5 + 0.5 =
        ' 2.5.
        If My_Ritu = "" Or My_Ritu = "0" Then
            SaveSetting(REG_KEY, "SpMain", "Ritu", "4")
            My_Ritu = "4"
        End If
        Sw_Ritu = Val(My_Ritu)

        Sw_PathW = GetSetting(REG_KEY, "SpMain", "DPath", "")
        If Sw_PathW = "" Then
            SaveSetting(REG_KEY, "SpMain", "DPath", "C:\菜園プランナー\DATA\")
            Sw_PathW = "C:\菜園プランナー\DATA\"
        End If
        ' Ensures the data path ends with a backslash, so other code can append file names
        ' straight onto it.
        If Right(Sw_PathW, 1) <> "\" Then
            Sw_PathW = Sw_PathW & "\"
        End If
        Sw_DatPath = Sw_PathW
        Sw_Suffix = GetSetting(REG_KEY, "SpMain", "Suf", "")
        If Sw_Suffix = "" Then
            SaveSetting(REG_KEY, "SpMain", "Suf", "JPG")
            ' The store gets "JPG" while the variable gets "jpg"; the two steps below strip a
            ' leading dot and lower-case the value anyway, so ".PNG" becomes "png".
            Sw_Suffix = "jpg"
        End If
        If Left(Sw_Suffix, 1) = "." Then
            Sw_Suffix = Mid(Sw_Suffix, 2)
        End If
        Sw_Suffix = LCase(Sw_Suffix)
        Sw_PicPath = GetSetting(REG_KEY, "SpMain", "GPath", "")
        If Sw_PicPath = "" Then
            SaveSetting(REG_KEY, "SpMain", "GPath", "C:\菜園プランナー\PIC\")
            Sw_PicPath = "C:\菜園プランナー\PIC\"
        End If

        Sw_MasFile = GetSetting(REG_KEY, "SpMain", "MPath", "")
        If Sw_MasFile = "" Then
            SaveSetting(REG_KEY, "SpMain", "MPath", "C:\菜園プランナー\DATA\たなわり見本.mdb")
            Sw_MasFile = "C:\菜園プランナー\DATA\たなわり見本.mdb"
        End If
        ' Dir$ on a folder path returns the first entry inside it, so an empty result means the
        ' folder is missing or empty, and the folder-creation step below then runs.
        If Dir$("C:\菜園プランナー\DATA\") = "" Then
            Sw_Folder = 1
        End If
        ' These settings are Integer or Long, so the String value returned by GetSetting is
        ' converted implicitly, and the comparison with "0" works on the number.
        Sw_Mas = GetSetting(REG_KEY, "SpMain", "Master", "0")
        If Sw_Mas = "0" Then
            SaveSetting(REG_KEY, "SpMain", "Master", "0")
        End If
        Sw_Dens_Reg = GetSetting(REG_KEY, "SpMain", "PicMan", "0")
        If Sw_Dens_Reg = "0" Then
            SaveSetting(REG_KEY, "SpMain", "PicMan", "0")
        End If
        Sw_Ritu_Reg = GetSetting(REG_KEY, "SpMain", "RituMan", "0")
        If Sw_Ritu_Reg = "0" Then
            SaveSetting(REG_KEY, "SpMain", "RituMan", "4")
            Sw_Ritu_Reg = 4
        End If
        ' 16777215 is &HFFFFFF, which is white in GDI colour order; the default is written back
        ' only when it is still white.
        Sw_BackColor = GetSetting(REG_KEY, "SpMain", "BColor", "16777215")
        If Sw_BackColor = "16777215" Then
            SaveSetting(REG_KEY, "SpMain", "BColor", "16777215")
        End If
        Sw_ABC_A = GetSetting(REG_KEY, "SpMain", "ABCA", "0")
        If Sw_ABC_A = "0" Then
            SaveSetting(REG_KEY, "SpMain", "ABCA", "33")
            Sw_ABC_A = 33
        End If
        Sw_ABC_B = GetSetting(REG_KEY, "SpMain", "ABCB", "0")
        If Sw_ABC_B = "0" Then
            SaveSetting(REG_KEY, "SpMain", "ABCB", "33")
            Sw_ABC_B = 33
        End If
        ' Thirteen characters of option switches; the all-9 default marks "never saved" and is
        ' replaced with the stored default string.
        ww_Check = GetSetting(REG_KEY, "SpMain", "Check", "9999999999999")
        If ww_Check = "9999999999999" Then
            SaveSetting(REG_KEY, "SpMain", "Check", "1000001001110")
            ww_Check = "1000001001110"
        End If
        ' A shorter string is padded with '1's and cut to 13 characters, so "10" becomes
        ' "1011111111111"; a string of exactly 12 characters is left as it is.
        If Len(ww_Check) < 12 Then
            ww_Check = Left(ww_Check & "111111111111", 13)
            SaveSetting(REG_KEY, "SpMain", "Check", ww_Check)
        End If
        ww_AutoSave = GetSetting(REG_KEY, "SpMain", "AutoSave", "0")
        If ww_AutoSave = "0" Then
            SaveSetting(REG_KEY, "SpMain", "AutoSave", "0")
        End If
        ww_MdbTime = GetSetting(REG_KEY, "SpMain", "MDBTIME", "0")
        If ww_MdbTime = "0" Then
            SaveSetting(REG_KEY, "SpMain", "MDBTIME", "3")
            ww_MdbTime = 3
        End If
        Sw_ABC = GetSetting(REG_KEY, "SpMain", "ABC1", "0")
        If Sw_ABC = "0" Then
            SaveSetting(REG_KEY, "SpMain", "ABC1", "0")
        End If

        ww_Barcode = GetSetting(REG_KEY, "SpMain", "Barcode", "0")
        If ww_Barcode = "0" Then
            SaveSetting(REG_KEY, "SpMain", "Barcode", "0")
        End If
        ' Uses 9 as the "not set" marker rather than 0, because 0 is a valid stored choice.
        ww_Renzoku = GetSetting(REG_KEY, "SpMain", "Renzoku", "9")
        If ww_Renzoku = "9" Then
            SaveSetting(REG_KEY, "SpMain", "Renzoku", "1")
            ww_Renzoku = 1
        End If

        ww_DayPrint = GetSetting(REG_KEY, "SpMain", "DayPrint", "0")
        If ww_DayPrint = "0" Then
            SaveSetting(REG_KEY, "SpMain", "DayPrint", "0")
        End If

        SaveSetting(REG_KEY, "SpMain", "Version", C_Version)

        MyKey = GetSetting(REG_KEY, "SpMain", "Width", "0")

        ' Trial mode is off only when the stored "Width" value equals the key built above; any
        ' other value, including the default "0", leaves trial mode on.
        If MyKey = Myketa Then
            SW_Otameshi = "No"
        Else
            SW_Otameshi = SW_YesNo
        End If
        ' Today's date as a yyyyMMdd number, converted from the formatted string into the Long.
        SV_DATE2 = Format(Date.Now, "yyyyMMdd")

        ' "Date1" holds the first-run date. On the first run it is set to today; otherwise it is
        ' encoded with Check_Date_Rtn, and the result is compared with the "Index" value below.
        SV_DATE1S = GetSetting(REG_KEY, "SpMain", "Date1", "0")
        If SV_DATE1S = "0" Then
            SaveSetting(REG_KEY, "SpMain", "Date1", SV_DATE2)
            SV_DATE1S = SV_DATE2
        Else
            '画面に表示するため
            SV_DATE1 = SV_DATE1S
            ' Check_Date_Rtn reads exactly eight characters, so the date is zero-padded to eight
            ' digits first.
            SV_DATE1B = Format(SV_DATE1, "00000000")
            Call Check_Date_Rtn()
            Kensaku = GetSetting(REG_KEY, "SpMain", "Index", "0")
        End If

        ' If "Index" is missing, the encoded first-run date is stored there. If it is present but
        ' no longer matches the encoding of "Date1", SV_DATE1 is replaced with a fixed early date,
        ' and SV_DATE3 then comes out large.
        Kensaku = GetSetting(REG_KEY, "SpMain", "Index", "0")
        If Kensaku = "0" Then
            SV_DATE1B = SV_DATE1S
            Call Check_Date_Rtn()
            SaveSetting(REG_KEY, "SpMain", "Index", SV_DATE1C)
            Kensaku = SV_DATE1C
            SV_DATE1 = SV_DATE1S
        Else
            SV_DATE1B = SV_DATE1S
            Call Check_Date_Rtn()
            If Kensaku <> SV_DATE1C Then
                SV_DATE1 = 20010101
            End If
        End If

        ' Splits both yyyyMMdd numbers into year, month and day and builds Date values; if
        ' SV_DATE1 is ten days before today, SV_DATE3 is 10.
        yyyy = Mid(Format(SV_DATE2, "00000000"), 1, 4)
        mm = Mid(Format(SV_DATE2, "00000000"), 5, 2)
        dd = Mid(Format(SV_DATE2, "00000000"), 7, 2)
        todayDate = DateSerial(yyyy, mm, dd)
        yyyy = Mid(Format(SV_DATE1, "00000000"), 1, 4)
        mm = Mid(Format(SV_DATE1, "00000000"), 5, 2)
        dd = Mid(Format(SV_DATE1, "00000000"), 7, 2)
        targetDate = DateSerial(yyyy, mm, dd)
        Kikan = todayDate.Subtract(targetDate)
        SV_DATE3 = Kikan.Days

        Sw_Dansuu = 1
        Sw_Dansuu_Old = 0

        Sw_Menu = 0
        Sw_Dai = 0
        Sw_Tyu = 0
        Sw_Repaint = 0
        Kuk_maxmax = 0
        Une_maxmax = 0
        Pot_maxmax = 0

        Sw_New = 0
        UriName = " "
        TenName = " "
        ww_TimerInt = 60000
        C_Col_A = gRed
        C_Col_B = gYellow
        C_Col_C = gGreen
        C_Col_X(1) = &HCCFFFF
        C_Col_X(2) = &HFFCCCC     '青
        C_Col_X(3) = gRed
        C_Col_X(4) = &H66FFCC
        C_Col_X(5) = &HC0C0C0    '灰色
        C_Col_X(6) = &HFF00FF   'マジェンタ
        C_Col_X(7) = &HFFFF 'イエロー
        C_Col_X(8) = &HCC6600  '青
        C_Col_X(9) = &HFFFF00
        C_Col_X(10) = &HCC99CC

        ' In trial mode the user name is replaced with the trial banner instead of being read from
        ' the store.
        If SW_Otameshi = SW_YesNo Then
            MyUser = " === 試用中 ===（機能制限があります） "
        Else
            MyUser = GetSetting(REG_KEY, "SpMain", "User", " ")
        End If

        ' Any answer other than OK returns from the routine here, before the fonts, print settings
        ' and font table below are set, so fnt and the others stay Nothing.
        If Sw_Folder = 1 Then
            rc = MsgBox("""C:\菜園プランナー""フォルダを作成してサンプルをコピーします。", MsgBoxStyle.Exclamation, "標準フォルダ作成")
            If rc <> IDOK Then
                Exit Sub
            End If
            Call MkDir_rtn()

        End If


        ' The next four numeric settings use "0" or 99 as the "not set" marker and then store
        ' their defaults: 3 name lines, 100 percent scale, line gaps 3 and 5.
        Sw_Hin_Gyo = GetSetting(REG_KEY, "SpMain", "HINGYO", "0")
        If Sw_Hin_Gyo = "0" Then
            SaveSetting(REG_KEY, "SpMain", "HINGYO", "3")
            Sw_Hin_Gyo = 3
        End If
        C_Font_Name = GetSetting(REG_KEY, "SpMain", "FontName", "")
        If C_Font_Name = "" Then
            C_Font_Name = "ＭＳ Ｐゴシック"
            SaveSetting(REG_KEY, "SpMain", "FontName", C_Font_Name)
        End If
        C_Font_Name1 = GetSetting(REG_KEY, "SpMain", "FontName1", "")
        If C_Font_Name1 = "" Then
            C_Font_Name1 = "ＭＳ Ｐゴシック"
            SaveSetting(REG_KEY, "SpMain", "FontName1", C_Font_Name1)
        End If
        Sw_Hika_file = GetSetting(REG_KEY, "SpPrint", "Hikaku", " ")
        If Sw_Hika_file = " " Then
            SaveSetting(REG_KEY, "SpPrint", "Hikaku", " ")
            Sw_Hika_file = " "
        End If
        Sw_Bairitu = GetSetting(REG_KEY, "SpPrint", "Bairitu", "0")
        If Sw_Bairitu = "0" Then
            SaveSetting(REG_KEY, "SpPrint", "Bairitu", "100")
            Sw_Bairitu = 100
        End If
        Sw_Gyokan1 = GetSetting(REG_KEY, "SpPrint", "Gyokan1", "99")
        If Sw_Gyokan1 = 99 Then
            SaveSetting(REG_KEY, "SpPrint", "Gyokan1", "3")
            Sw_Gyokan1 = 3
        End If
        Sw_Gyokan2 = GetSetting(REG_KEY, "SpPrint", "Gyokan", "99")
        If Sw_Gyokan2 = 99 Then
            SaveSetting(REG_KEY, "SpPrint", "Gyokan", "5")
            Sw_Gyokan2 = 5
        End If
        ' The active line gap starts from the "Gyokan" value, not from Gyokan1.
        Sw_Gyokan = Sw_Gyokan2
        ww_FontNum1 = GetSetting(REG_KEY, "SpMain", "FontNum1", "99")
        If ww_FontNum1 = 99 Then
            SaveSetting(REG_KEY, "SpMain", "FontNum1", "2")
            ww_FontNum1 = 2
        End If
        ww_FontNum = GetSetting(REG_KEY, "SpMain", "FontNum", "99")
        If ww_FontNum = 99 Then
            SaveSetting(REG_KEY, "SpMain", "FontNum", "1")
            ww_FontNum = 1
        End If
        Sw_Excel = GetSetting(REG_KEY, "SpMain", "Excel", "9")
        If Sw_Excel = "9" Then
            SaveSetting(REG_KEY, "SpMain", "Excel", "3")
        End If

        Sw_Opt1 = GetSetting(REG_KEY, "SpPrint", "Opt1", "9")
        If Sw_Opt1 = "9" Then
            SaveSetting(REG_KEY, "SpPrint", "Opt1", "1")
            Sw_Opt1 = 1
        End If

        Sw_Opt2 = GetSetting(REG_KEY, "SpPrint", "Opt2", "0")
        If Sw_Opt2 = "0" Then
            SaveSetting(REG_KEY, "SpPrint", "Opt2", "0")
            Sw_Opt2 = 0
        End If
        ' Same yyyyMMdd number as SV_DATE2, held here as an Integer; the eight-digit value fits in
        ' that range.
        Sw_DATE = CLng(Format(Date.Now, "yyyyMMdd"))

        CC_Font(0) = 5
        CC_Font(1) = 6
        CC_Font(2) = 8
        CC_Font(3) = 9
        CC_Font(4) = 10
        CC_Font(5) = 11
        CC_Font(6) = 12
        CC_Font(7) = 14
        CC_Font(8) = 16
        CC_Font(9) = 18
        CC_Font(10) = 20
        ' Fixed-size fonts in the main font face; fntX uses the size from CC_Font at index
        ' ww_FontNum, so a stored FontNum above 10 fails here.
        fnt = New Font(C_Font_Name, 6)
        fnt9 = New Font(C_Font_Name, 9)
        fnt11 = New Font(C_Font_Name, 11)
        fnt14 = New Font(C_Font_Name, 14)
        fnt16 = New Font(C_Font_Name, 16)
        fntX = New Font(C_Font_Name, CC_Font(ww_FontNum))


    End Sub
    ''' <summary>
    ''' Encodes SV_DATE1B into SV_DATE1C. It reads the eight characters from the last to the first,
    ''' and each digit d picks the character at position d + 1 of the local ten-character table. The
    ''' input must be exactly eight digits.
    ''' </summary>
    Public Sub Check_Date_Rtn()
        Dim i As Integer
        Dim IY As Integer
        Dim Mossa As String

        ' On Error Resume Next lets the loop go on when a character cannot be converted to a
        ' number, so no exception leaves this routine.
        On Error Resume Next

        SV_DATE1C = ""
        Mossa = "tQ5a8v7E3n"
        For i = 1 To Len(SV_DATE1B)
            IY = Mid(SV_DATE1B, 9 - i, 1)
            SV_DATE1C = SV_DATE1C + Mid(Mossa, IY + 1, 1)
        Next

    End Sub
    ''' <summary>
    ''' Builds SV_MOJI2 from SV_MOJI1, one digit per input character. After upper-casing, a
    ''' character found at position p of the local ten-character table gives the digit p - 1, and a
    ''' character not in the table gives "0", so the output has the same length as the input.
    ''' </summary>
    Public Sub Check_Date2_Rtn()
        Dim i As Integer
        Dim IY As Integer
        Dim Mossa As String
        Dim iZ As Integer

        On Error Resume Next

        Mossa = UCase(SV_MOJI1)
        SV_MOJI2 = ""
        Dim Mossa2 As String
        Mossa2 = "XVWCDEFGHI"
        For i = 1 To Len(Mossa)
            iZ = 0
            For IY = 1 To 10
                If Mid(Mossa, i, 1) = Mid(Mossa2, IY, 1) Then
                    SV_MOJI2 = SV_MOJI2 + Format(IY - 1, "0")
                    iZ = 1
                End If
            Next
            If iZ = 0 Then
                SV_MOJI2 = SV_MOJI2 + "0"
            End If
        Next

    End Sub
    ''' <summary>
    ''' Creates the standard folder with its DATA and PIC subfolders, then copies the sample
    ''' database and picture from the folder that holds the running assembly.
    ''' </summary>
    Public Sub MkDir_rtn()
        Try
            ' Each folder is created in its own Try, so a folder that already exists does not stop
            ' the next one from being made.
            MkDir(Replace("C:\菜園プランナー", "\", IO.Path.DirectorySeparatorChar))
        Catch ex As Exception

        End Try
        Try
            MkDir(Replace("C:\菜園プランナー\DATA", "\", IO.Path.DirectorySeparatorChar))
        Catch ex As Exception

        End Try
        Try
            MkDir(Replace("C:\菜園プランナー\PIC", "\", IO.Path.DirectorySeparatorChar))
        Catch ex As Exception

        End Try
        ' Location is the full path of the running assembly, so GetDirectoryName gives the folder
        ' the program was started from.
        Dim targetDir As String
        targetDir =
            System.IO.Path.GetDirectoryName(
                System.Reflection.Assembly.GetExecutingAssembly.Location)
        ' File.Copy without the overwrite flag throws if a target file exists, and the one Try
        ' around all three copies means the first failure skips the copies after it.
        Try
            System.IO.File.Copy(targetDir & "\saiplan.mdb", "C:\菜園プランナー\DATA\saiplan.mdb")
            System.IO.File.Copy(targetDir & "\菜園プラン見本.mdb", _
                            "C:\菜園プランナー\DATA\菜園プラン見本.mdb")
            System.IO.File.Copy(targetDir & "\菜園プラン見本.jpg", _
                                "C:\菜園プランナー\PIC\菜園プラン見本.jpg")
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Calls each reset routine in turn; On Error Resume Next lets the later resets still run if an
    ''' earlier one throws.
    ''' </summary>
    Public Sub Zero_All_Rtn()
        On Error Resume Next

        Call Zero_Mak_Rtn()
        Call Zero_Dai_Rtn()
        Call Zero_Tana_Rtn()
        Call Zero_Tin_Rtn()
        Call Zero_Gon_Rtn()

    End Sub
    ''' <summary>
    ''' ReDim Preserve to a bound of 1 keeps slots 0 and 1 and drops the rest; with the counts at
    ''' zero, the readers treat the tables as empty.
    ''' </summary>
    Public Sub Zero_Dai_Rtn()
        On Error Resume Next

        ReDim Preserve DaiTbl(1)
        Dai_max = 0
        ReDim Preserve TyuTbl(1)
        Tyu_max = 0

    End Sub
    ''' <summary>
    ''' Clears the ID, name, width, ridge height, colour, count and X1/X2 of slots 1 to 30; Height,
    ''' Y1 and Y2 keep their values. Uses the module counter i.
    ''' </summary>
    Public Sub Zero_Gon_Rtn()
        On Error Resume Next

        Hat_max = 0
        For i = 1 To 30
            HatTbl(i).GonNo = 0
            HatTbl(i).GonMei = ""
            HatTbl(i).Wide = 0
            HatTbl(i).Sokohei = 0
            HatTbl(i).Sokocol = 0
            HatTbl(i).Dansuu = 0
            HatTbl(i).X1 = 0
            HatTbl(i).X2 = 0
        Next i
    End Sub

    ''' <summary>
    ''' Shrinks the maker table to slots 0 and 1 and marks it empty through Mak_max.
    ''' </summary>
    Public Sub Zero_Mak_Rtn()
        On Error Resume Next

        ReDim Preserve MakTbl(1)
        Mak_max = 0

    End Sub
    ''' <summary>
    ''' Reloads the whole plan. The order matters: fields come first so Hat_max is known, and
    ''' categories are read before items because Read_Syo_Rtn checks each item's category against
    ''' DaiTbl.
    ''' </summary>
    Public Sub Read_All_Rtn()

        Une_maxmax = 0
        Kuk_maxmax = 0
        DSP_Kuk_max = 0

        Call Read_Gon_Rtn()

        ' Hat_ix is the module-level current-field index, and the per-field readers use it to
        ' choose which slice of the tables to fill.
        For Hat_ix = 1 To Hat_max
            Call Read_Tana_Rtn()
            Call Read_Tin_Rtn()
        Next Hat_ix
        Call Cal_Tana_Wide()

        Call Read_Dai_Rtn()
        Call Read_Syo_Rtn()

        ' A fresh load clears both update flags, so the plan counts as unchanged.
        Sw_update = 0
        Sw_S_update = 0
    End Sub

    ''' <summary>
    ''' Reads the garden header and the fields through connection 0. The first header row supplies
    ''' the garden name, address and layout kind (Sw_Hira), and an optional second row supplies
    ''' MasName.
    ''' </summary>
    Public Sub Read_Gon_Rtn()

        strSQL = "SELECT * FROM 菜園台帳 ORDER BY 菜園"
        datSet1 = New DataSet("菜園台帳")
        datSet1 = sqlDb(0).datasetFetch(0, strSQL, datSet1, "菜園台帳")
        ' Rows(0) is read without checking the count, so the garden table must contain at least
        ' one row.
        UriName = CNull(datSet1.Tables("菜園台帳").Rows(0).Item("菜園名"), "")
        TenName = CNull(datSet1.Tables("菜園台帳").Rows(0).Item("住所"), "")
        Sw_Hira = CNull(datSet1.Tables("菜園台帳").Rows(0).Item("菜園区分"), 0)

        MasName = ""
        If datSet1.Tables("菜園台帳").Rows.Count > 1 Then
            MasName = CNull(datSet1.Tables("菜園台帳").Rows(1).Item("菜園名"), "")
        End If
        datSet1 = Nothing
        strSQL = "SELECT * FROM 畑台帳 ORDER BY 畑番号"
        datSet1 = New DataSet("畑台帳")
        datSet1 = sqlDb(0).datasetFetch(0, strSQL, datSet1, "畑台帳")
        i = 0
        ' Rows are stored in slots 1 to 30 in field-number order; any rows after the thirtieth are
        ' read but not kept.
        For j = 0 To datSet1.Tables("畑台帳").Rows.Count - 1
            i = i + 1
            If i <= 30 Then
                HatTbl(i).GonNo = CNull(datSet1.Tables("畑台帳").Rows(j).Item("畑番号"), 0)
                HatTbl(i).GonMei = CNull(datSet1.Tables("畑台帳").Rows(j).Item("畑名"), "")
                HatTbl(i).Wide = CNull(datSet1.Tables("畑台帳").Rows(j).Item("横幅"), 0)
                HatTbl(i).Sokohei = CNull(datSet1.Tables("畑台帳").Rows(j).Item("畦高"), 0)
                HatTbl(i).Sokocol = CNull(datSet1.Tables("畑台帳").Rows(j).Item("畦色"), 0)
                HatTbl(i).Dansuu = CNull(datSet1.Tables("畑台帳").Rows(j).Item("畝数"), 0)
            End If
        Next j
        ' Only the first 30 rows are stored in HatTbl, so Hat_max counts at most 30.
        Hat_max = Math.Min(datSet1.Tables("畑台帳").Rows.Count, 30)
        datSet1 = Nothing

    End Sub
    ''' <summary>
    ''' Loads the ridges of field Hat_ix. It keeps each matching row's width, height and gap, and
    ''' sets the field's ridge count and total length from those rows.
    ''' </summary>
    Public Sub Read_Tana_Rtn()
        Une_max(Hat_ix) = 0
        Une_ix = 0

        Dim KatAll As Integer
        KatAll = 0

        ' Every ridge row is fetched on each call and filtered in the loop, so Read_All_Rtn
        ' fetches the full table once per field.
        strSQL = "SELECT * FROM 畝台帳 ORDER BY 畝番号"
        datSet1 = New DataSet("畝台帳")
        datSet1 = sqlDb(0).datasetFetch(0, strSQL, datSet1, "畝台帳")
        i = 0
        For j = 0 To datSet1.Tables("畝台帳").Rows.Count - 1
            ' A ridge belongs to this field when its field number equals the slot index Hat_ix;
            ' the field's GonNo is not used in this test.
            If Hat_ix = CNull(datSet1.Tables("畝台帳").Rows(j).Item("畑番号"), 0) Then
                Une_ix = CNull(datSet1.Tables("畝台帳").Rows(j).Item("畝番号"), 0)
                If Une_ix > Une_maxmax Then
                    Une_maxmax = Une_ix
                End If
                UneTbl(Hat_ix, Une_ix).Height = CNull(datSet1.Tables("畝台帳").Rows(j).Item("畝幅"), 0)
                UneTbl(Hat_ix, Une_ix).Oku = CNull(datSet1.Tables("畝台帳").Rows(j).Item("畝高"), 0)
                UneTbl(Hat_ix, Une_ix).Itaatu = CNull(datSet1.Tables("畝台帳").Rows(j).Item("畦間"), 0)
                HatTbl(Hat_ix).Dansuu = Une_ix
                ' The field's total runs over ridge widths plus gaps: ridges of 60 and 80 with
                ' gaps of 30 each give a Height of 200.
                KatAll = KatAll + CNull(datSet1.Tables("畝台帳").Rows(j).Item("畝幅"), 0) + CNull(datSet1.Tables("畝台帳").Rows(j).Item("畦間"), 0)
            End If
        Next j
        ' With rows sorted by ridge number, the last match has the highest number, so the count
        ' equals it; a field with no ridges gets 0.
        Une_max(Hat_ix) = Une_ix
        HatTbl(Hat_ix).Height = KatAll

        datSet1 = Nothing

    End Sub
    ''' <summary>
    ''' Loads the main categories through connection 1 into DaiTbl from slot 1, growing the array
    ''' one slot per row and marking each entry as in use.
    ''' </summary>
    Public Sub Read_Dai_Rtn()

        strSQL = "SELECT * FROM 大分類 ORDER BY 大分類"
        datSet1 = New DataSet("大分類")
        datSet1 = sqlDb(1).datasetFetch(1, strSQL, datSet1, "大分類")

        i = 0
        Dai_max = 0
        For j = 0 To datSet1.Tables("大分類").Rows.Count - 1
            i = i + 1
            ' Only rows 1 to 199 are stored, but i counts every row, and Dai_max is taken from i.
            If i < 200 Then
                ReDim Preserve DaiTbl(i)
                DaiTbl(i).Bum = CNull(datSet1.Tables("大分類").Rows(j).Item("大分類"), 0)
                DaiTbl(i).Bummei = CNull(datSet1.Tables("大分類").Rows(j).Item("大分類名"), "")
                DaiTbl(i).Use = 1
            End If
        Next j
        ' Dai_max bounds the category search in Read_Syo_Rtn.
        Dai_max = i
        datSet1 = Nothing

    End Sub

    ''' <summary>
    ''' Loads every item row through connection 1 into SyoTbl from slot 1, and records a message for
    ''' the first item whose category is not in DaiTbl.
    ''' </summary>
    Public Sub Read_Syo_Rtn()
        strSQL = "SELECT * FROM 品名台帳 ORDER BY ＪＡＮコード"
        datSet2 = New DataSet("品名台帳")
        datSet2 = sqlDb(1).datasetFetch(1, strSQL, datSet2, "品名台帳")
        Syo_now = 0
        For i = 0 To datSet2.Tables("品名台帳").Rows.Count - 1
            Syo_now = Syo_now + 1
            ' Hard cap on the row count; reaching it leaves the routine at once, before Syo_max is
            ' set.
            If Syo_now > 1000000 Then
                Exit Sub
            End If
            ' Grows the array by one slot per row with ReDim Preserve, which copies the whole
            ' array each time.
            ReDim Preserve SyoTbl(Syo_now)
            SyoTbl(Syo_now).Jan = CNull(datSet2.Tables("品名台帳").Rows(i).Item("JANコード"), " ")
            SyoTbl(Syo_now).Hinmei = CNull(datSet2.Tables("品名台帳").Rows(i).Item("品名"), " ")
            SyoTbl(Syo_now).Kana = CNull(datSet2.Tables("品名台帳").Rows(i).Item("品名カナ"), " ")
            ' All three dimensions are fixed at 90 for every item instead of being read from the
            ' row.
            SyoTbl(Syo_now).Height = 90
            SyoTbl(Syo_now).Wide = 90
            SyoTbl(Syo_now).Oku = 90
            SyoTbl(Syo_now).Dai = CNull(datSet2.Tables("品名台帳").Rows(i).Item("大分類"), 0)
            SyoTbl(Syo_now).Kday = CNull(datSet2.Tables("品名台帳").Rows(i).Item("収穫日数"), 0)
            SyoTbl(Syo_now).Rensaku = CNull(datSet2.Tables("品名台帳").Rows(i).Item("連作間隔"), 0)
            SyoTbl(Syo_now).Teikyo = CNull(datSet2.Tables("品名台帳").Rows(i).Item("提供"), 0)
            SyoTbl(Syo_now).Comment = CNull(datSet2.Tables("品名台帳").Rows(i).Item("コメント"), "")
            SyoTbl(Syo_now).Pic = CNull(datSet2.Tables("品名台帳").Rows(i).Item("イメージ"), "")
            Sw_OK = 0
            ' Linear search of the categories loaded by Read_Dai_Rtn; Sw_OK stays 0 when no
            ' category matches.
            For j = 1 To Dai_max
                If DaiTbl(j).Bum = SyoTbl(Syo_now).Dai Then
                    Sw_OK = 1
                    Exit For
                End If
            Next j
            ' Only the first missing category is recorded; after that Sw_Err_Msg is no longer
            ' empty, so later items do not overwrite it.
            If Sw_Err_Msg = "" And Sw_OK = 0 Then
                Sw_Err_Msg = "品名マスタエラー(大分類未登録) " & SyoTbl(Syo_now).Dai
            End If
        Next i
        Syo_max = Syo_now

    End Sub
    ''' <summary>
    ''' Lists the installed font families that support the regular style into ww_FontTbl from slot
    ''' 1, using the module counter j.
    ''' </summary>
    Public Sub Read_Font_Rtn()
        Dim tFontFamily As FontFamily
        Dim installedFonts As System.Drawing.Text.InstalledFontCollection
        Dim tF() As FontFamily

        installedFonts = New System.Drawing.Text.InstalledFontCollection()
        tF = installedFonts.Families
        j = 0
        For Each tFontFamily In tF
            If tFontFamily.IsStyleAvailable(FontStyle.Regular) Then
                j = j + 1
                ReDim Preserve ww_FontTbl(j)
                ww_FontTbl(j) = tFontFamily.Name
                ' The check runs after the store, so the list ends with at most 1001 names.
                If j > 1000 Then
                    Exit For
                End If
            End If

        Next tFontFamily
        ww_Font_Max = j

    End Sub

    ''' <summary>
    ''' Lists the installed printers through the WMI Win32_Printer class into ww_PrintTbl from slot
    ''' 1, and notes which one is the default.
    ''' </summary>
    Public Sub Read_Printer_Rtn()
        Dim Searcher As System.Management.ManagementObjectSearcher
        Dim Collection As System.Management.ManagementObjectCollection
        Dim obj As System.Management.ManagementObject
        Dim i As Long

        'クエリー結果を検索
        Searcher = _
          New System.Management.ManagementObjectSearcher("Select * " & _
                                                         "from Win32_Printer")

        '検索実行
        Collection = Searcher.Get()
        ' The counts are reset first, so a machine with no printers ends with both values at 0.
        j = 0
        ww_Print_Max = 0
        ww_Print_Def = 0
        For Each obj In Collection
            j = j + 1
            ReDim Preserve ww_PrintTbl(j)
            ww_PrintTbl(j) = obj.Item("Name").ToString

            '取得プリンタが通常使用するプリンタかをチェック
            i = Convert.ToInt64(obj.Item("Attributes"))
            ' Bit &H4 of the Attributes value marks the default printer; if several were marked,
            ' the last one would win.
            If (i And &H4) = &H4 Then
                Console.WriteLine( _
                  "通常使用するプリンタは " & _
                  obj.Item("Name").ToString & _
                  " です。")
                ww_Print_Def = j
            End If
            ' Each management object is disposed as soon as its name is copied, and the collection
            ' and searcher are disposed after the loop.
            obj.Dispose()
        Next

        ww_Print_Max = j

        '終了
        Collection.Dispose()
        Searcher.Dispose()

    End Sub


    ''' <summary>
    ''' Splits the line in Buf into ON_text(1) to ON_text(22). Fields are separated by a comma or a
    ''' full-width comma outside double quotes, the quote marks are dropped, and leading spaces are
    ''' trimmed. For a,"b,c",d the first three fields are a, b,c and d, and the rest are empty.
    ''' </summary>
    Public Sub Csv_Henkan()
        Dim Moji As String
        Dim CSV_flag As Integer

        On Error Resume Next

        ' Resets slots 0 to 22 to a single space; the loop below overwrites slots 1 to 22, so slot
        ' 0 stays " ".
        For i = 0 To 22
            ON_text(i) = " "
        Next

        i = 0
        j = 0
        k = 0
        Sw_INV = 0
        CSV_flag = 0

        ' k is the read position in Buf and keeps advancing across fields, while i counts the
        ' characters of the current field.
        Do While j < 22
            Moji = ""
            j = j + 1
            i = 0
            Sw_INV = 0
            ' A field that does not end within 100 characters is cut there, and the rest of it
            ' becomes the next field.
            Do Until Sw_INV = 1 Or i >= 100
                i = i + 1
                k = k + 1
                ' A separator inside quotes is kept as text, because the quoted state switches the
                ' test off.
                If (Mid(Buf, k, 1) = "," Or Mid(Buf, k, 1) = "，") And _
                        CSV_flag = 0 Then
                    Sw_INV = 1
                ElseIf Mid(Buf, k, 1) = """" Then
                    If CSV_flag = 1 Then
                        CSV_flag = 0
                    Else
                        CSV_flag = 1
                    End If
                Else
                    Moji = Moji & Mid(Buf, k, 1)
                End If
            Loop
            ' Once k passes the end of Buf, Mid returns "", so all the remaining fields come out
            ' empty.
            ON_text(j) = LTrim(Moji)
        Loop


    End Sub


    ''' <summary>
    ''' Switches to screen mode: sets Sw_Insatu to 1, takes the scale from the ratio setting, and
    ''' applies fixed offsets, height and font.
    ''' </summary>
    Public Sub Chg_Mode_Disp()

        Sw_Insatu = 1
        Call Ritu_Set_Rtn()

        C_Left = 550
        C_Top = 20
        C_Char_Left = 100
        C_Height = 2360
        C_Font_Name = "ＭＳ Ｐゴシック"
        C_Font_Size = 6


    End Sub

    ''' <summary>
    ''' Works out the print scale C_Pix and C_Piy. It measures the plan's horizontal extent KatC and
    ''' sets a fixed vertical extent KatA, fits each to the paper, and uses the smaller factor for
    ''' both axes so the whole plan fits. The result is then scaled by the Sw_Bairitu percentage.
    ''' </summary>
    Public Sub Chg_Mode_List()
        Dim KatA As Long
        Dim KatB As Single
        Dim KatC As Long
        Dim KatD As Single

        ' When Sw_Hira is 0 the extent comes from the field widths; otherwise it comes from the
        ' ridge lengths plus the ridge height, either for field Hat_ix or for all fields when
        ' Hat_ix is 0.
        If Sw_Hira = 0 Then
            If Hat_ix > 0 Then
                ' And binds tighter than Or, so this reads (mode 2 and not "ZU+") or (mode 4 and
                ' not "ZU+"); every other case widens the extent by a factor of 2.1.
                If Sw_Insatu = 2 And Sw_HyoName <> "ZU+" Or _
                     Sw_Insatu = 4 And Sw_HyoName <> "ZU+" Then
                    KatC = HatTbl(Hat_ix).Wide * 3
                Else
                    KatC = HatTbl(Hat_ix).Wide * 2.1 * 3
                End If
            Else
                KatC = 0
                For i = 1 To Hat_max
                    KatC = KatC + HatTbl(i).Wide * 3
                Next i
            End If

        ElseIf Hat_ix > 0 Then
            ' Single field: the ridge lengths are summed three units each, and the ridge height is
            ' added once.
            KatC = 0
            For i = 1 To Une_max(Hat_ix)
                KatC = KatC + UneTbl(Hat_ix, i).Height * 3
            Next i
            KatC = KatC + HatTbl(Hat_ix).Sokohei * 3
            If Sw_Insatu = 2 And Sw_HyoName <> "ZU+" Or _
                 Sw_Insatu = 4 And Sw_HyoName <> "ZU+" Then

            Else
                KatC = KatC * 2.1
            End If

        Else
            ' All fields: the same sum as above, added up over every field.
            KatC = 0
            For j = 1 To Hat_max
                For i = 1 To Une_max(j)
                    KatC = KatC + UneTbl(j, i).Height * 3
                Next i
                KatC = KatC + HatTbl(j).Sokohei * 3
            Next j
        End If

        ' The vertical extent is a fixed 2200 units, whatever the plan holds.
        KatA = 2200
        ' For "ZU+" in mode 3, the factors come straight from the paper size minus a 3000 margin,
        ' and the vertical one is halved.
        If Sw_HyoName = "ZU+" And Sw_Insatu = 3 Then

            KatB = Format((PP_Height - 3000) / KatA / 2, "##.#")
            KatD = Val(Format((PP_Width - 3000) / KatC, "##.#"))
        ElseIf PP_Tate = 0 Then
            ' Landscape paper: each size index has a fixed pair of base factors, and the table
            ' below swaps the pair for portrait.
            Select Case PP_Size
                Case 0
                    KatB = 8.68
                    KatD = 4.2
                Case 1
                    KatB = 8
                    KatD = 5
                Case 2
                    KatB = 10
                    KatD = 6.2       'ケント　９インチ
                Case Else
                    KatB = 12
                    KatD = 7.2       'ケント　９インチ
            End Select
            ' Format rounds to three decimals as text, which is converted back into the Single.
            ' With PP_Size 1 and KatC 3000, KatD = 5 * 1800 / 3000 = 3 and KatB = 8 * 1800 / 2200
            ' = 6.545.
            KatD = Format(KatD * 1800 / KatC, "##.###")
            KatB = Format(KatB * 1800 / KatA, "##.###")
        Else
            Select Case PP_Size
                Case 0
                    KatB = 4.2
                    KatD = 8.68
                Case 1
                    KatB = 5
                    KatD = 8
                Case 2
                    KatB = 6.2
                    KatD = 10       'ケント　９インチ
                Case Else
                    KatB = 7.2
                    KatD = 12       'ケント　９インチ
            End Select
            KatD = Format(KatD * 1800 / KatC, "##.###")
            KatB = Format(KatB * 1800 / KatA, "##.###")
        End If
        ' The smaller factor wins, so in the example above both axes get 3; at a Sw_Bairitu of 150
        ' the scale becomes 4.5.
        If KatD > KatB Then
            C_Pix = KatB
            C_Piy = KatB
        Else
            C_Pix = KatD
            C_Piy = KatD
        End If

        C_Pix = C_Pix * Sw_Bairitu / 100
        C_Piy = C_Piy * Sw_Bairitu / 100
        ' Both branches use the same left and top offsets; only the all-fields case also sets
        ' C_Top1 to half the paper height.
        If Hat_ix > 0 Then
            C_Left = 1100
            C_Top = 0
        Else
            C_Left = 1100
            C_Top = 0
            C_Top1 = PP_Height / 2
        End If
        C_Char_Left = 600
        C_Height = 2100


    End Sub
    ''' <summary>
    ''' Screen scale from the ratio setting: a ratio of 4 gives 2.5, and each step adds 0.5.
    ''' </summary>
    Public Sub Ritu_Set_Rtn()
        C_Pix = Sw_Ritu * 0.5 + 0.5

        C_Piy = Sw_Ritu * 0.5 + 0.5


    End Sub

    ''' <summary>
    ''' Fills a red 200 by 100 rectangle at the origin of the graphics object passed in, which is
    ''' late-bound because the parameter has no type.
    ''' </summary>
    Public Sub print_test(ByVal gr)
        Dim br As System.Drawing.SolidBrush
        br = New System.Drawing.SolidBrush(System.Drawing.Color.Red)

        '塗りつぶす
        gr.FillRectangle(br, New Rectangle(0, 0, 200, 100))


    End Sub

    ''' <summary>
    ''' Splits the name of item ww_jan into lines that fit the frame, writing them into ww_Hinmei
    ''' from slot 1 and then adding the start and end dates. How many characters fit per line
    ''' follows from the frame size, the scale and the chosen font size.
    ''' </summary>
    Public Sub Edit_Hinmei_Rtn()
        Dim MaxJ As Integer
        Dim MaxI As Integer
        Dim Gyo As Integer
        Dim Bufx As String
        Dim k As Integer
        Dim Bairitu As Integer


        ' The Shift_JIS byte count tells single-byte from double-byte characters, although both
        ' branches below count one per character.
        Dim ENCODE As System.Text.Encoding = _
        System.Text.Encoding. _
            GetEncoding("Shift_JIS")

        i = 0
        Do While i <= 20
            ww_Hinmei(i) = ""
            i = i + 1
        Loop

        Bufx = ""
        Bairitu = 0

        ' Sets the width of one character cell from the point size, at least 60. Font index 1
        ' gives 6 points, so 6 * 11 = 66.
        Bairitu = CC_Font(ww_FontNum) * 11
        If Bairitu < 60 Then
            Bairitu = 60
        End If
        ' Characters per line, never less than 1; MaxJ is the number of lines that fit the frame
        ' height in the same way.
        MaxI = Fix(ww_WakuWide * C_Pix / Bairitu)
        If MaxI = 0 Then
            MaxI = 1
        End If
        MaxJ = Fix(ww_WakuHeight * C_Pix / Bairitu)

        ' Takes the first decimal digit of the ratio and rounds up at 6 or more. With frame width
        ' 100, scale 2.5 and cell 66, the ratio is 3.788, the digit is 7, and MaxI becomes 4.
        Gyo = Left(Right(Format(ww_WakuWide * C_Pix / Bairitu, "00.000"), 3), 1)
        If Gyo >= 6 Then
            MaxI = MaxI + 1
        End If
        ' Single quotes in the code are doubled before it goes into the SQL text, so a quote
        ' cannot end the literal early.
        strSQL = "SELECT * FROM 品名台帳 WHERE ＪＡＮコード = '" & Replace(ww_jan, "'", "''") & "'"
        datSet2 = New DataSet("品名台帳")
        datSet2 = sqlDb(1).datasetFetch(1, strSQL, datSet2, "品名台帳")
        ' An item that is not in the master has no name lines; its dates follow line 1.
        j = 1
        If datSet2.Tables("品名台帳").Rows.Count > 0 Then
            ' Clamps the setting for the number of name lines to 0 to 8.
            If Sw_Hin_Gyo < 1 Then
                Sw_Hin_Gyo = 0
            End If
            If Sw_Hin_Gyo > 8 Then
                Sw_Hin_Gyo = 8
            End If
            Bufx = CNull(datSet2.Tables("品名台帳").Rows(0).Item("品名"), "")

            k = 0
            If Bufx <> "" Then
                Bufx = Trim(Bufx)
                ' k counts the characters on the current line. When it reaches MaxI, the character
                ' starts a new line and k goes back to 0, so with MaxI 4 the first line holds 3
                ' characters and later lines hold 4.
                For i = 1 To Len(Bufx)
                    If ENCODE.GetByteCount(Mid(Bufx, i, 1)) = 1 Then
                        k = k + 1    '英字
                    Else
                        k = k + 1    '漢字
                    End If

                    If (k < MaxI) Then
                        ww_Hinmei(j) = ww_Hinmei(j) + Mid(Bufx, i, 1)
                    Else
                        k = 0
                        ' Stops adding lines once the line number is above the line limit, so at
                        ' most Sw_Hin_Gyo + 1 name lines are written.
                        If (j > Sw_Hin_Gyo) Then
                            Exit For
                        End If
                        j = j + 1
                        ww_Hinmei(j) = Mid(Bufx, i, 1)
                    End If
                Next i
            End If
        End If
        Dim iy As Integer

        ' The start and end dates go into the two slots right after the last name line, each
        ' formatted with the 00/00/00 mask.
        iy = j
        iy = iy + 1
        ww_Hinmei(iy) = Format(ww_SDay, "00/00/00")
        iy = iy + 1
        ww_Hinmei(iy) = Format(ww_EDay, "00/00/00")
        ' If the dates land beyond both MaxJ and slot 12, every slot from MaxJ up to 20 is
        ' cleared, dates included.
        If iy > MaxJ And iy > 12 Then
            For i = MaxJ To 20
                ww_Hinmei(i) = ""
            Next i
        End If
        datSet1 = Nothing
        datSet2 = Nothing

    End Sub
    ''' <summary>
    ''' Computes the check digit for an 8- or 13-character code, using weights 3 and 1 from the left
    ''' for 8 characters and 1 and 3 for 13; the last character is ignored. For 490123456789x the
    ''' sum is 126, giving 10 - 6 = 4. Any other length returns 99.
    ''' </summary>
    Public Function JAN_Check_Rtn(ByVal JANCODE As String) As Integer

        Dim Rc_JAN(13) As Integer
        Dim iX As Integer
        Dim ISUM As Integer
        Dim RESULT As Integer
        On Error Resume Next

        ' Val turns a non-digit character into 0, so letters count as zero rather than raising an
        ' error.
        If Len(JANCODE) = 8 Then
            For i = 1 To 7
                Rc_JAN(i) = Val(Mid(JANCODE, i, 1))
            Next
            ISUM = Rc_JAN(1) * 3 + Rc_JAN(2) + Rc_JAN(3) * 3 + _
                    Rc_JAN(4) + Rc_JAN(5) * 3 + Rc_JAN(6) + Rc_JAN(7) * 3
            ' A remainder of 0 would give 10, so that case is mapped to check digit 0.
            iX = ISUM Mod 10
            RESULT = 10 - iX
            If RESULT = 10 Then
                RESULT = 0
            End If
            JAN_Check_Rtn = RESULT
            Exit Function
        ElseIf Len(JANCODE) = 13 Then
            For i = 1 To 12
                Rc_JAN(i) = Val(Mid(JANCODE, i, 1))
            Next
            ISUM = Rc_JAN(1) + Rc_JAN(2) * 3 + Rc_JAN(3) + _
                    Rc_JAN(4) * 3 + Rc_JAN(5) + Rc_JAN(6) * 3 + _
                    Rc_JAN(7) + Rc_JAN(8) * 3 + Rc_JAN(9) + Rc_JAN(10) * 3 + _
                    Rc_JAN(11) + Rc_JAN(12) * 3
            iX = ISUM Mod 10
            RESULT = 10 - iX
            If RESULT = 10 Then
                RESULT = 0
            End If
            JAN_Check_Rtn = RESULT
            Exit Function
        End If
        ' 99 cannot be a check digit, so callers can tell an unsupported length apart from a real
        ' result.
        JAN_Check_Rtn = 99
        Exit Function
    End Function


End Module
