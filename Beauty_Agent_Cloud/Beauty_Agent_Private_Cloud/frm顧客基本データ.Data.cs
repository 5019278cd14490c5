/*
 * Customer master editing for one screen. Call_Data reads one MST_USER row into the controls, and
 * Set_Save_Data writes the controls back: it inserts a bare row when none exists, then always runs
 * one UPDATE. Both set the shared field m_sUSER_ID, and the three history lists query by that
 * field, so they only show the right customer after a load or save. The Shown event starts the
 * load. Header mouse handlers drag the borderless form using the mousePoint field.
 */
using System;
using System.Drawing;
using System.IO;
using System.Windows.Forms;
namespace Beauty_Agent_Private_Cloud {
public partial class frm顧客基本データ : Form
{

	/// <summary>
	/// 顧客マスタ画面データ登録
	/// </summary>
	/// <param name="m_sCALL_USER_ID"></param>
	void Set_Save_Data(string m_sCALL_USER_ID)
	{
		// sSQL is rebuilt from empty before each statement. cData receives the result grid from
		// SQL_Select, but this method only reads cData[0, 0].
		string sSQL = "";
		string[,] cData = new string[9, 90];
		clsStr oclsStr = new clsStr();

		//========================================================================================
		// 新規
		//========================================================================================
		if (m_sCALL_USER_ID == "")
		{
			//新規ユーザーID発行
			m_sCALL_USER_ID = global.Get_NEW_USER_ID().ToString();
			// Get_NEW_USER_ID signals failure with -1. Returning here ensures nothing is inserted
			// or updated under an invalid ID.
			if (m_sCALL_USER_ID == "-1")
			{
				global.Show_ErrorMessage(this, new frmError(), "DBエラーが発生しました。\n新規ユーザーIDを発行できません。");
				return;
			}
			// The new ID is written to the textbox because the INSERT and the SET USER_ID clause
			// read txt_USER_ID. The WHERE clause reads the parameter instead, so the two must hold
			// the same value.
			txt_USER_ID.Text = m_sCALL_USER_ID;
		}
		// Set before any SQL runs, so the history queries see the ID even for a newly issued
		// customer.
		m_sUSER_ID = m_sCALL_USER_ID;

		//========================================================================================
		// データチェック
		//========================================================================================
		//生年月日
		DateTime oDate;
		// An unparsable birth date is replaced in the visible control with 1900/01/01, so the
		// BIRTHDAY value built from this text is always a valid date.
		if (DateTime.TryParse(txt_生年月日.Text, out oDate) == false)
		{
			txt_生年月日.Text = "1900/01/01";
		}
		// Empty month, day and year are turned into "0". ToSqlNumber then writes 0 instead of NULL
		// for BIRTHDAY_MM, BIRTHDAY_DD and BIRTHDAY_YYYY.
		if (combo_生年月.Text == "")
		{
			combo_生年月.Text = "0";
		}
		if (combo_生年日.Text == "")
		{
			combo_生年日.Text = "0";
		}
		if (this.spin_生年.Text == "")
		{
			this.spin_生年.Text = "0";
		}

		//========================================================================================
		// SELECT
		//========================================================================================
		sSQL = "";
		// The count comes back as a string in cData[0, 0]. "0" means no row exists for this ID
		// yet.
		sSQL += " SELECT Count(*) ";
		sSQL += " FROM MST_USER ";
		sSQL += " Where";
		sSQL += "   USER_ID=" + ToSqlNumber(m_sCALL_USER_ID);
		global.m_objDB.SQL_Select(sSQL, cData);

		//========================================================================================
		// データがなければ追加
		//=========================================================================================
		if (cData[0, 0] == "0")
		{
			sSQL = "";
			// Only the key, shop, terminal and audit columns are inserted. Every other field is
			// filled by the UPDATE below, which runs for both new and existing rows, so the two
			// cases share one write path.
			sSQL += " INSERT INTO  MST_USER ";
			sSQL += "(";
			sSQL += "  USER_ID ";
			sSQL += " ,USER_SHOP_ID ";
			sSQL += " ,USER_TERM_ID ";
			sSQL += " ,CREATE_DATE ";
			sSQL += " ,CREATE_STAFF_ID ";
			sSQL += " ,UPDATE_DATE ";
			sSQL += " ,UPDATE_STAFF_ID ";
			sSQL += ")";
			sSQL += "VALUES";
			sSQL += "(";
			sSQL += " " + ToSqlNumber(txt_USER_ID.Text);
			sSQL += "," + oclsStr.StrChange(global.m_iShopCode.ToString());
			sSQL += "," + oclsStr.StrChange(global.m_iTermCode.ToString());
			sSQL += "," + oclsStr.StrDateTime(DateTime.Now.ToString());
			// The staff ID is appended as-is, without StrChange or ToSqlNumber.
			sSQL += "," + global.m_sSTAFF_ID;
			sSQL += "," + oclsStr.StrDateTime(DateTime.Now.ToString());
			sSQL += "," + global.m_sSTAFF_ID;
			sSQL += ")";
			//ここで実行
			global.m_objDB.SQL_Execute(sSQL);
		}

		//========================================================================================
		// UPDATE
		//========================================================================================
		sSQL = "";
		sSQL += "UPDATE MST_USER ";
		sSQL += " SET ";
		// SET uses the textbox ID while WHERE uses the caller's ID. If the textbox was edited, the
		// row found by the old ID is given the new one.
		sSQL += "  USER_ID    		=	" + ToSqlNumber(this.txt_USER_ID.Text);
		// Store combo items read "code:name". Split(':')[0] keeps the text before the first colon,
		// so "3:Main" becomes "3". Text with no colon is kept whole.
		sSQL += " ,USER_SHOP_ID    	=	" + oclsStr.StrChange(combo_所属店舗.Text.Split(':')[0]);
		sSQL += " ,USER_TERM_ID    	=	" + oclsStr.StrChange(global.m_iTermCode.ToString());
		sSQL += " ,USER_BCD    		=	" + oclsStr.StrChange(this.txt_USER_BCD.Text);
		sSQL += " ,USER_NAME    		=	" + oclsStr.StrChange(this.txt_USER_NAME.Text);
		sSQL += " ,USER_NAME_KANA    	=	" + oclsStr.StrChange(this.txt_USER_NAME_KANA.Text);
		sSQL += " ,SEX    		    =	" + oclsStr.StrChange(this.combo_性別.Text);
		sSQL += " ,AEG    		    =	" + global.getInt(txt_年齢.Text).ToString();
		sSQL += " ,BIRTHDAY    		=	" + oclsStr.StrDateTime(txt_生年月日.Text);
		sSQL += " ,ZIP_CODE    		=	" + oclsStr.StrChange(txt_ZipCode.Text);
		sSQL += " ,ADDRESS1    		=	" + oclsStr.StrChange(txt_ADD1.Text);
		sSQL += " ,ADDRESS2    		=	" + oclsStr.StrChange(txt_ADD2.Text);
		sSQL += " ,TEL1    		    =	" + oclsStr.StrChange(txt_TEL1.Text);
		sSQL += " ,TEL2    		    =	" + oclsStr.StrChange(txt_TEL2.Text);
		sSQL += " ,FAX    		    =	" + oclsStr.StrChange(txt_FAX.Text);
		sSQL += " ,MAIL1    		    =	" + oclsStr.StrChange(txt_MAIL.Text);
		// Checkbox states are stored as integers through global.getBool_to_Int.
		sSQL += " ,MAIL1_DM_FLG    	=	" + global.getBool_to_Int(chk_お知らせOK.Checked).ToString();
		sSQL += " ,MAIN_STAFF_ID    	=	" + global.getInt(combo_主担当.Text.Split(':')[0]).ToString();
		// The staff ID comes from the text before the colon via getInt. The name is taken from the
		// same combo text with global.Get_ValueSplit index 1, so both columns stay consistent with
		// one selection.
		sSQL += " ,MAIN_STAFF_NAME    =	" + oclsStr.StrChange(global.Get_ValueSplit(combo_主担当.Text, 1));
		sSQL += " ,SUB_STAFF_ID    	=	" + global.getInt(combo_副担当.Text.Split(':')[0]).ToString();
		sSQL += " ,SUB_STAFF_NAME    	=	" + oclsStr.StrChange(global.Get_ValueSplit(combo_副担当.Text, 1));
		sSQL += " ,ALLERGY    		=	" + oclsStr.StrChange(combo_アレルギー.Text);
		sSQL += " ,SYOKUGYOU    		=	" + oclsStr.StrChange(combo_職業.Text);
		sSQL += " ,BLOOD_TYPE    		=	" + oclsStr.StrChange(combo_血液型.Text);
		sSQL += " ,HOBBY    		    =	" + oclsStr.StrChange(combo_趣味.Text);
		sSQL += " ,FAMILY_INFO    	=	" + oclsStr.StrChange(combo_家族構成.Text);
		sSQL += " ,INTRODUCER_USER_ID =	" + global.getInt(txt_紹介者ID.Text).ToString();
		sSQL += " ,INTRODUCER_USER_NAME=	" + oclsStr.StrChange(txt_紹介者名.Text);
		sSQL += " ,RAITEN_RIYU    	=	" + oclsStr.StrChange(combo_来店理由.Text);
		sSQL += " ,SYUSSHINTCH    	=	" + oclsStr.StrChange(combo_出身地.Text);
		sSQL += " ,KUCHIKAZU    		=	" + oclsStr.StrChange(combo_口数.Text);
		sSQL += " ,HUNIKI    		    =	" + oclsStr.StrChange(combo_雰囲気.Text);
		sSQL += " ,WADAI    		    =	" + oclsStr.StrChange(combo_好話題.Text);
		sSQL += " ,YUMEIJIN    		=	" + oclsStr.StrChange(combo_好有名人.Text);
		sSQL += " ,KODOMO    		    =	" + oclsStr.StrChange(combo_子供.Text);
		sSQL += " ,BIKOU    		    =	" + oclsStr.StrChange(txt_備考.Text);
		sSQL += " ,DELETE_FLG    	    =	" + global.getBool_to_Int(chk_ゴミ箱FLG.Checked).ToString();
		sSQL += " ,TEMP_FLG    		=	" + global.getBool_to_Int(chk_仮登録FLG.Checked).ToString();
		// The picture box Tag carries the stored image reference that Call_Data placed there from
		// column 43, not the displayed image itself.
		sSQL += " ,USER_CLIP_IMAGE    =	" + oclsStr.StrChange(Pic_メイン画像.Tag.ToString());
		sSQL += " ,RANK1    		    =	" + global.getInt(combo_Rank1.Text.Split(':')[0]).ToString();
		sSQL += " ,RANK2    		    =	" + global.getInt(combo_Rank2.Text.Split(':')[0]).ToString();
		sSQL += " ,BIRTHDAY_MM    	=	" + ToSqlNumber(combo_生年月.Text);
		sSQL += " ,BIRTHDAY_DD    	=	" + ToSqlNumber(combo_生年日.Text);
		sSQL += " ,NENGOU    		    =	" + oclsStr.StrChange(combo_年号.Text);
		sSQL += " ,BIRTHDAY_YYYY    	=	" + ToSqlNumber(this.spin_生年.Text);
		sSQL += " ,SKYPE_ID    		=	" + oclsStr.StrChange(txt_Skype_ID.Text);
		sSQL += " ,LINE_ID    		=	" + oclsStr.StrChange(txt_LINE_ID.Text);
		sSQL += " ,YUSOU_DM_FLG    	=	" + global.getBool_to_Int(chk_お知らせ郵送OK.Checked).ToString();
		sSQL += " ,NIGATE    		    =	" + oclsStr.StrChange(combo_苦手.Text);
		sSQL += " ,NARAIGOTO    		=	" + oclsStr.StrChange(combo_習事.Text);
		sSQL += " ,GAKKOU    		    =	" + oclsStr.StrChange(combo_学校.Text);
		sSQL += " ,PET_INFO    		=	" + oclsStr.StrChange(combo_ペット.Text);
		sSQL += " ,POPUP_FLG    		=	" + global.getBool_to_Int(chk_POPUP_FLG.Checked).ToString();
		sSQL += " ,POPUP_MSG    		=	" + oclsStr.StrChange(txt_POPUP文言.Text);
		// label_POPUO_ID holds the chosen popup icon number, loaded from column 61 and used to
		// build the button name in Show_POPUP.
		sSQL += " ,POPUP_ICON    		=	" + global.getInt(label_POPUO_ID.Text).ToString();

		// combo_custom01 to combo_custom18 map one-to-one onto CUSTOM01 to CUSTOM18. Call_Data
		// reads these back from result columns 62 to 79.
		sSQL += " ,CUSTOM01  = " + oclsStr.StrChange(combo_custom01.Text);
		sSQL += " ,CUSTOM02  = " + oclsStr.StrChange(combo_custom02.Text);
		sSQL += " ,CUSTOM03  = " + oclsStr.StrChange(combo_custom03.Text);
		sSQL += " ,CUSTOM04  = " + oclsStr.StrChange(combo_custom04.Text);
		sSQL += " ,CUSTOM05  = " + oclsStr.StrChange(combo_custom05.Text);
		sSQL += " ,CUSTOM06  = " + oclsStr.StrChange(combo_custom06.Text);
		sSQL += " ,CUSTOM07  = " + oclsStr.StrChange(combo_custom07.Text);
		sSQL += " ,CUSTOM08  = " + oclsStr.StrChange(combo_custom08.Text);
		sSQL += " ,CUSTOM09  = " + oclsStr.StrChange(combo_custom09.Text);
		sSQL += " ,CUSTOM10  = " + oclsStr.StrChange(combo_custom10.Text);
		sSQL += " ,CUSTOM11  = " + oclsStr.StrChange(combo_custom11.Text);
		sSQL += " ,CUSTOM12  = " + oclsStr.StrChange(combo_custom12.Text);
		sSQL += " ,CUSTOM13  = " + oclsStr.StrChange(combo_custom13.Text);
		sSQL += " ,CUSTOM14  = " + oclsStr.StrChange(combo_custom14.Text);
		sSQL += " ,CUSTOM15  = " + oclsStr.StrChange(combo_custom15.Text);
		sSQL += " ,CUSTOM16  = " + oclsStr.StrChange(combo_custom16.Text);
		sSQL += " ,CUSTOM17  = " + oclsStr.StrChange(combo_custom17.Text);
		sSQL += " ,CUSTOM18  = " + oclsStr.StrChange(combo_custom18.Text);

		// Only the update audit columns are touched here. CREATE_DATE and CREATE_STAFF_ID are
		// written once, by the INSERT.
		sSQL += " ,UPDATE_DATE    =" + oclsStr.StrDateTime(DateTime.Now.ToString());
		sSQL += " ,UPDATE_STAFF_ID=" + global.m_sSTAFF_ID;
		sSQL += " Where";
		// The WHERE uses the caller's ID, or the newly issued one, after the ToSqlNumber
		// conversion.
		sSQL += "   USER_ID=" + ToSqlNumber(m_sCALL_USER_ID);
		sSQL += "";
		// Only the UPDATE's result decides which message appears. The INSERT's return value is not
		// examined.
		if (global.m_objDB.SQL_Execute(sSQL))//ここで実行
		{
			global.Show_MSG(this, new frmMsg(), "保存しました。");
		}
		else
		{
			global.Show_ErrorMessage(this, new frmError(), "保存に失敗しました。\n\n入力内容を確認してください。");
		}

	}

	/// <summary>
	/// 数値項目をSQL用の数値文字列に変換（数値でなければNULL）
	/// </summary>
	/// <param name="sValue"></param>
	/// <returns></returns>
	private static string ToSqlNumber(string sValue)
	{
		// A null becomes "" and surrounding spaces are trimmed before parsing. " 12 " gives "12",
		// while "", "abc", "1.5" or a value beyond long range give NULL.
		long lValue;
		if (long.TryParse((sValue ?? "").Trim(), out lValue))
		{
			return lValue.ToString();
		}
		return "NULL";
	}


	/// <summary>
	/// 保存データ呼出し
	/// </summary>
	/// <param name="m_sCALL_USER_ID"></param>
	void Call_Data(string m_sCALL_USER_ID)
	{
		//新規入力の場合は処理を行わない
		if (m_sCALL_USER_ID == "" || m_sCALL_USER_ID == "0")
		{
			// "" and "0" both mean a new entry, so the controls keep whatever state they already
			// have.
			return;
		}

		//まずはコントロールを初期化
		Ctrl_Initialize(true);

		// 9 rows by 90 columns. The query selects 84 columns (0–83) of at most one row, so every
		// index used below fits.
		string sSQL = "";
		string[,] cData = new string[9, 90];

		//========================================================================================
		// SELECT
		//========================================================================================
		sSQL = "";
		// The trailing index comments are the column positions read through cData[0, n] below.
		// Inserting or removing a column shifts every later index.
		sSQL += " SELECT ";
		sSQL += "  USER_ID ";						//0
		sSQL += " ,USER_SHOP_ID ";					//1
		sSQL += " ,USER_TERM_ID ";					//2
		sSQL += " ,USER_BCD ";						//3
		sSQL += " ,USER_NAME ";						//4
		sSQL += " ,USER_NAME_KANA ";					//5
		sSQL += " ,SEX ";								//6
		sSQL += " ,AEG ";								//7
		sSQL += " ,BIRTHDAY ";						//8
		sSQL += " ,ZIP_CODE ";						//9
		sSQL += " ,ADDRESS1 ";						//10
		sSQL += " ,ADDRESS2 ";						//11
		sSQL += " ,TEL1 ";							//12
		sSQL += " ,TEL2 ";							//13
		sSQL += " ,FAX ";								//14
		sSQL += " ,MAIL1 ";							//15
		sSQL += " ,MAIL1_DM_FLG ";					//16
		sSQL += " ,MAIL2 ";							//17
		sSQL += " ,MAIL2_DM_FLG ";					//18
		sSQL += " ,MAIN_STAFF_ID ";					//19
		sSQL += " ,MAIN_STAFF_NAME ";				//20
		sSQL += " ,SUB_STAFF_ID ";					//21
		sSQL += " ,SUB_STAFF_NAME ";					//22
		sSQL += " ,ALLERGY ";						//23
		sSQL += " ,SYOKUGYOU ";						//24
		sSQL += " ,BLOOD_TYPE ";						//25
		sSQL += " ,HOBBY ";							//26
		sSQL += " ,FAMILY_INFO ";					//27
		sSQL += " ,INTRODUCER_USER_ID ";				//28
		sSQL += " ,INTRODUCER_USER_NAME";			//29
		sSQL += " ,RAITEN_RIYU ";					//30
		sSQL += " ,SYUSSHINTCH ";					//31
		sSQL += " ,KUCHIKAZU ";						//32
		sSQL += " ,HUNIKI ";							//33
		sSQL += " ,WADAI ";							//34
		sSQL += " ,YUMEIJIN ";						//35
		sSQL += " ,KODOMO ";							//36
		sSQL += " ,BIKOU ";							//37
		sSQL += " ,HATSU_RAITEN_BI ";				//38
		sSQL += " ,SAISYU_RAITEN_BI ";				//39
		sSQL += " ,SIKKYAKU_FLG ";					//40
		sSQL += " ,DELETE_FLG ";						//41
		sSQL += " ,TEMP_FLG ";						//42
		sSQL += " ,USER_CLIP_IMAGE ";				//43
		sSQL += " ,RANK1 ";							//44
		sSQL += " ,RANK2 ";							//45
		sSQL += " ,ZENKAI_DM_KUBUN ";				//46
		sSQL += " ,ZENKAI_DM_TYPE ";					//47
		sSQL += " ,BIRTHDAY_MM ";					//48
		sSQL += " ,BIRTHDAY_DD ";					//49
		sSQL += " ,NENGOU ";							//50
		sSQL += " ,BIRTHDAY_YYYY ";					//51
		sSQL += " ,SKYPE_ID ";						//52
		sSQL += " ,LINE_ID ";						//53
		sSQL += " ,YUSOU_DM_FLG ";					//54
		sSQL += " ,NIGATE ";							//55
		sSQL += " ,NARAIGOTO ";						//56
		sSQL += " ,GAKKOU ";							//57
		sSQL += " ,PET_INFO ";						//58
		sSQL += " ,POPUP_FLG ";						//59
		sSQL += " ,POPUP_MSG ";						//60
		sSQL += " ,POPUP_ICON ";						//61
		sSQL += " ,CUSTOM01 ";						//62
		sSQL += " ,CUSTOM02 ";						//63
		sSQL += " ,CUSTOM03 ";						//64
		sSQL += " ,CUSTOM04 ";						//65
		sSQL += " ,CUSTOM05 ";						//66
		sSQL += " ,CUSTOM06 ";						//67
		sSQL += " ,CUSTOM07 ";						//68
		sSQL += " ,CUSTOM08 ";						//69
		sSQL += " ,CUSTOM09 ";						//70
		sSQL += " ,CUSTOM10 ";						//71
		sSQL += " ,CUSTOM11 ";						//72
		sSQL += " ,CUSTOM12 ";						//73
		sSQL += " ,CUSTOM13 ";						//74
		sSQL += " ,CUSTOM14 ";						//75
		sSQL += " ,CUSTOM15 ";						//76
		sSQL += " ,CUSTOM16 ";						//77
		sSQL += " ,CUSTOM17 ";						//78
		sSQL += " ,CUSTOM18 ";						//79
		sSQL += " ,CREATE_DATE ";					//80	
		sSQL += " ,CREATE_STAFF_ID ";				//81
		sSQL += " ,UPDATE_DATE ";					//82
		sSQL += " ,UPDATE_STAFF_ID ";				//83
		sSQL += " FROM MST_USER ";
		sSQL += " Where";
		sSQL += "   USER_ID=" + m_sCALL_USER_ID;
		sSQL += "";
		// SQL_Select returns the row count. At zero or less, the method stops after the message,
		// before m_sUSER_ID or any control is set, leaving the state from Ctrl_Initialize.
		if (global.m_objDB.SQL_Select(sSQL, cData) <= 0)
		{
			MessageBox.Show("対象データは見つかりませんでした。　\n\n USER_ID=" + m_sCALL_USER_ID);
			return;
		}
		//========================================================================================
		//共通種別1・２
		//========================================================================================
		//表示色
		if (cData[0, 41] == "1")//幽霊
		{
			//全体の背景色を変える
			this.BackColor = Color.LightPink;
			// Only a DELETE_FLG of "1" tints the form and reveals the trash checkbox. Other values
			// change nothing here.
			chk_ゴミ箱FLG.Checked = true;
			chk_ゴミ箱FLG.Visible = true;
		}
		// m_sUSER_ID is taken from the row actually found, so the history methods called at the
		// end query this customer.
		m_sUSER_ID = cData[0, 0];
		txt_USER_ID.Text = cData[0, 0];
		txt_USER_NAME_KANA.Text = cData[0, 5];
		txt_USER_NAME.Text = cData[0, 4];

		// Code-keyed combos are selected through global.Set_ComboValue rather than by assigning
		// Text.
		global.Set_ComboValue(combo_Rank1, cData[0, 44]);
		global.Set_ComboValue(combo_Rank2, cData[0, 45]);

		this.txt_紹介者ID.Text = cData[0, 28];
		this.txt_紹介者名.Text = cData[0, 29];
		//========================================================================================
		//会員の基本情報
		//========================================================================================
		//会員番号(カードナンバー
		this.txt_USER_BCD.Text = cData[0, 3];

		//イメージ画像
		this.Pic_メイン画像.Tag = cData[0, 43] ?? "";
		// The old image is dropped before Set_User_MainImage runs with the new Tag.
		this.Pic_メイン画像.Image = null;
		Set_User_MainImage();
		// TEMP_FLG text is converted by global.getBool.
		this.chk_仮登録FLG.Checked = global.getBool(cData[0, 42]);

		global.Set_ComboValue(combo_主担当, cData[0, 19]);
		global.Set_ComboValue(combo_副担当, cData[0, 21]);

		//会員の基本情報---------------------------------------------
		//郵便番号
		this.txt_ZipCode.Text = cData[0, 9];
		//住所
		this.txt_ADD1.Text = cData[0, 10];
		//住所２
		this.txt_ADD2.Text = cData[0, 11];
		//電話番号
		this.txt_TEL1.Text = cData[0, 12];
		//電話番号２
		this.txt_TEL2.Text = cData[0, 13];
		//FAX番号
		this.txt_FAX.Text = cData[0, 14];
		//メール
		this.txt_MAIL.Text = cData[0, 15];
		//Skype
		this.txt_Skype_ID.Text = cData[0, 52];
		//LINE
		this.txt_LINE_ID.Text = cData[0, 53];


		//お知らせ送付
		global.Set_CheckBoxValue(chk_お知らせOK, cData[0, 16]);
		//お知らせ郵送
		global.Set_CheckBoxValue(chk_お知らせ郵送OK, cData[0, 54]);


		//========================================================================================
		//入力情報
		//========================================================================================
		//生年月日
		this.txt_生年月日.Text = global.getDateString(cData[0, 8]);
		//年号
		global.Set_ComboValue(combo_年号, cData[0, 50]);
		//生年
		this.spin_生年.Text = cData[0, 51];
		//生年月
		global.Set_ComboValue(combo_生年月, cData[0, 48]);
		//生年日
		global.Set_ComboValue(combo_生年日, cData[0, 49]);
		//性別
		global.Set_ComboValue(combo_性別, cData[0, 6]);
		//年齢
		this.txt_年齢.Text = cData[0, 7];
		//備考					  
		this.txt_備考.Text = cData[0, 37];
		//苦手					  
		this.combo_苦手.Text = cData[0, 55];
		//習事					  
		this.combo_習事.Text = cData[0, 56];
		//学校					  
		this.combo_学校.Text = cData[0, 57];
		//ペット				  
		this.combo_ペット.Text = cData[0, 58];


		// Free-entry combos get Text directly, so a stored value missing from the item list is
		// still displayed and saved back unchanged.
		this.combo_血液型.Text = cData[0, 25];
		this.combo_出身地.Text = cData[0, 31];
		this.combo_来店理由.Text = cData[0, 30];
		this.combo_アレルギー.Text = cData[0, 23];
		this.combo_家族構成.Text = cData[0, 27];
		this.combo_趣味.Text = cData[0, 26];
		this.combo_子供.Text = cData[0, 36];
		this.combo_好有名人.Text = cData[0, 35];
		this.combo_好話題.Text = cData[0, 34];
		this.combo_雰囲気.Text = cData[0, 33];
		this.combo_口数.Text = cData[0, 32];
		this.combo_職業.Text = cData[0, 24];

		//共通項目
		combo_custom01.Text = cData[0, 62];
		combo_custom02.Text = cData[0, 63];
		combo_custom03.Text = cData[0, 64];
		combo_custom04.Text = cData[0, 65];
		combo_custom05.Text = cData[0, 66];
		combo_custom06.Text = cData[0, 67];
		combo_custom07.Text = cData[0, 68];
		combo_custom08.Text = cData[0, 69];
		combo_custom09.Text = cData[0, 70];
		combo_custom10.Text = cData[0, 71];
		combo_custom11.Text = cData[0, 72];
		combo_custom12.Text = cData[0, 73];
		combo_custom13.Text = cData[0, 74];
		combo_custom14.Text = cData[0, 75];
		combo_custom15.Text = cData[0, 76];
		combo_custom16.Text = cData[0, 77];
		combo_custom17.Text = cData[0, 78];
		combo_custom18.Text = cData[0, 79];


		//========================================================
		//ポップアップ通知
		//========================================================
		chk_POPUP_FLG.Checked = global.getBool(cData[0, 59]);
		// The message and icon ID are placed in controls so a later save writes them back through
		// POPUP_MSG and POPUP_ICON.
		txt_POPUP文言.Text = cData[0, 60];
		label_POPUO_ID.Text = cData[0, 61];

		// Runs after label_POPUO_ID is filled, because it is the icon selection just loaded.
		Set_LoadPouUp_Icon();

		// label_写真情報 is reset so no photo details from an earlier customer remain.
		label_写真情報.Text = "";

		// The popup is modal, so the history lists below fill only after it is closed. A flag
		// other than "1" skips it.
		if (cData[0, 59] == "1")
		{
			Show_POPUP(cData[0, 61], cData[0, 60]);
		}

		//========================================================
		//右側まわり
		//========================================================
		//来店履歴＆支払いリストを表示
		Show_来店履歴と支払();

		//施術履歴をしめす
		Show_施術履歴();

		//紹介履歴をしめす
		Show_紹介履歴();

	}

	/// <summary>
	/// 施術履歴データ呼出し
	/// </summary>
	/// <param name="m_sDEN_No"></param>
	/// <returns></returns>
	string Get_売上部門リスト(string m_sDEN_No)
	{
		// Builds one text of department names for a single EOD_NO of the current customer. Each
		// item line adds its department name followed by " , ". Items in departments A and B give
		// "A , B , ", and no items give "".
		int iRow;
		string sSQL;
		string[,] cData = new string[99, 9];
		clsStr oclsStr = new clsStr();
		string sRet = "";

		//========================================================
		//明細に部門の登録がある分を表示する
		//========================================================
		
		sSQL = "";
		// TOP 30 caps the item lines read per EOD_NO, well within the 99-row buffer.
		sSQL += " SELECT TOP 30 ";
		sSQL += "  USER_ID ";			//0 
		sSQL += " ,EOD_NO ";			//1
		sSQL += " ,BUMON_ID ";			//2
		sSQL += " FROM TRAN_POS_ITEM ";
		sSQL += " WHERE  ";
		// Filters on the field m_sUSER_ID, so this relies on Call_Data or Set_Save_Data having set
		// it.
		sSQL += "      USER_ID=" + m_sUSER_ID;
		sSQL += "  AND EOD_NO =" + m_sDEN_No;
		sSQL += " Order by ";
		sSQL += "  DEN_NO";
		sSQL += " ,LINE_NO";
		sSQL += "";


		iRow = global.m_objDB.SQL_Select(sSQL, cData);

		for (int i = 0; i < iRow; i++)
		{
			//部門名を問い合わせ
			string sBUMON = global.cMST.Get_部門名(cData[i, 2]);
			//,区切りでデータを追加連結していく
			sRet = sRet + sBUMON + " , ";
		}


		return sRet;
	}

	/// <summary>
	/// 施術履歴履歴を表示
	/// </summary>
	void Show_施術履歴()
	{


		//リスト内クリア
		this.listView_施術履歴.Items.Clear();

		// Any exception ends the fill silently, keeping whatever rows were already added.
		try
		{
			int iRow;
			string sSQL;
			string[,] cData = new string[999, 9];
			clsStr oclsStr = new clsStr();

			sSQL = "";
			// Up to 30 receipts for this customer and the current shop, in ascending DEN_NO order.
			// KUBUN is column 4.
			sSQL += " SELECT TOP 30 ";
			sSQL += "  USER_ID ";			//0 
			sSQL += " ,SHOP_ID ";			//1
			sSQL += " ,POS_DATETIME ";		//2
			sSQL += " ,EOD_NO ";			//3
			sSQL += " ,KUBUN ";
			sSQL += " FROM TRAN_POS_TTL ";
			sSQL += " WHERE  ";
			sSQL += "      USER_ID=" + m_sUSER_ID;
			sSQL += "  AND SHOP_ID=" + global.m_iShopCode.ToString();
			sSQL += " Order by ";
			sSQL += "  DEN_NO";
			sSQL += " ";


			iRow = global.m_objDB.SQL_Select(sSQL, cData);

			for (int i = 0; i < iRow; i++)
			{
				//登録された部門があつかっている施術メニュー
				//20130601 ここを　表示にする
				string m_sBUMON_LIST = "";

				//メニュー表示に切替しました
				m_sBUMON_LIST = Get_売上部門リスト(cData[i, 3]);

				// j walks columns 0 to 4 into the item text and four subitems, then the department
				// list follows. That makes six values, matching the six columns of the treatment
				// history list.
				int j=0;
				ListViewItem oListViewItem = new ListViewItem();
				oListViewItem.Text = cData[i, j];
				j++;
				oListViewItem.SubItems.Add(cData[i, j]);
				j++;
				oListViewItem.SubItems.Add(cData[i, j]);
				j++;
				oListViewItem.SubItems.Add(cData[i, j]);
				j++;
				oListViewItem.SubItems.Add(cData[i, j]);
				j++;
				oListViewItem.SubItems.Add(m_sBUMON_LIST);
				j++;
				this.listView_施術履歴.Items.Add(oListViewItem);
			}
		}
		catch (System.Exception)
		{
		}

	}


	/// <summary>
	/// 紹介歴を表示
	/// </summary>
	void Show_紹介履歴()
	{

		//リスト内クリア
		this.listView_紹介履歴.Items.Clear();

		try
		{
			int iRow;
			string sSQL;
			// 9999 rows matches TOP 9999 below, so the buffer can hold every row the query may
			// return.
			string[,] cData = new string[9999, 9];
			clsStr oclsStr = new clsStr();

			sSQL = "";
			// Lists the customers whose INTRODUCER_USER_ID is this customer, meaning the people
			// this customer introduced.
			sSQL += " SELECT  top 9999";
			sSQL += "   INTRODUCER_USER_ID ";		//0
			sSQL += "  ,INTRODUCER_USER_NAME ";		//1
			sSQL += "  ,HATSU_RAITEN_BI ";			//2
			sSQL += "  ,USER_ID ";					//3
			sSQL += "  ,USER_NAME ";				//4
			sSQL += "  ,MAIN_STAFF_ID ";			//5
			sSQL += "  ,MAIN_STAFF_NAME ";			//6
			sSQL += "  ,BIKOU ";					//7
			sSQL += " FROM MST_USER ";
			sSQL += " WHERE  ";
			sSQL += "  INTRODUCER_USER_ID=" + m_sUSER_ID;
			sSQL += "";

			iRow = global.m_objDB.SQL_Select(sSQL, cData);


			for (int i = 0; i < iRow; i++)
			{
				int j=0;
				ListViewItem oListViewItem = new ListViewItem();
				oListViewItem.Text = cData[i, j];
				j++;
				oListViewItem.SubItems.Add(cData[i, j]);
				j++;
				// Column 2 (HATSU_RAITEN_BI) is passed through global.getDateString. The other
				// seven values are shown raw, giving eight values for the eight headers.
				oListViewItem.SubItems.Add(global.getDateString(cData[i, j]));
				j++;
				oListViewItem.SubItems.Add(cData[i, j]);
				j++;
				oListViewItem.SubItems.Add(cData[i, j]);
				j++;
				oListViewItem.SubItems.Add(cData[i, j]);
				j++;
				oListViewItem.SubItems.Add(cData[i, j]);
				j++;
				oListViewItem.SubItems.Add(cData[i, j]);
				j++;

				this.listView_紹介履歴.Items.Add(oListViewItem);
			}
		}
		catch (System.Exception)
		{
		}

	}


	/// <summary>
	/// 来店履歴をを表示
	/// </summary>
	void Show_来店履歴と支払()
	{

		//リスト内クリア
		this.listView_来店履歴.Items.Clear();

		try
		{
			int iRow;
			string sSQL;
			string[,] cData = new string[99, 99];
			clsStr oclsStr = new clsStr();

			sSQL = "";
			// TOP 30 with ascending POS_DATETIME and DEN_NO takes the earliest 30 receipts for
			// this shop and customer.
			sSQL += " Select top 30 ";
			sSQL += "  SHOP_ID ";			//0
			sSQL += " ,TERM_ID ";			//1
			sSQL += " ,EOD_DATE ";			//2
			sSQL += " ,EOD_NO ";			//3
			sSQL += " ,DEN_NO ";			//4
			sSQL += " ,KUBUN ";				//5
			sSQL += " ,POS_DATETIME ";		//6
			sSQL += " ,DELETE_FLG ";		//7
			sSQL += " ,MOTO_DEN_NO ";		//8
			sSQL += " ,YOYAKU_ID ";			//9
			sSQL += " ,USER_ID ";			//10
			sSQL += " ,USER_NAME ";			//11
			sSQL += " ,USER_SHOP_ID ";		//12
			sSQL += " ,MAIN_STAFF_ID ";		//13
			sSQL += " ,MAIN_STAFF_NAME ";	//14
			sSQL += " ,STAFF_NOMINATION_FLG ";	//15
			sSQL += " ,ITEM_GYOUSU ";		//16
			sSQL += " ,GOUKEI_KINGAKU_KOMI ";//17
			sSQL += " ,GOUKEI_KINGAKU_NUKI ";//18
			sSQL += " ,GOUKEI_KINGAKU_ZEI ";//19
			sSQL += " ,NEWARIBIKI_GAKU ";	//20
			sSQL += " ,AZUKARI_GAKU ";		//21
			sSQL += " ,TURI ";				//22
			sSQL += " ,SYOHINKEN_TURI ";	//23
			sSQL += " ,PREPAID_ID ";		//24
			sSQL += " ,REGMINUS_FLG ";		//25
			sSQL += " ,RYOSYUSYO_FLG ";		//26
			sSQL += " ,HIURIAGE_FLG ";		//27
			sSQL += " ,LINE_DELETE_ID ";	//28
			sSQL += " ,LINE_DELETE_RIYU ";	//29
			sSQL += " ,CREATE_DATE ";		//30	
			sSQL += " ,CREATE_STAFF_ID ";	//31
			sSQL += " ,UPDATE_DATE ";		//32
			sSQL += " ,UPDATE_STAFF_ID ";	//33
			sSQL += " FROM TRAN_POS_TTL ";
			sSQL += " WHERE ";
			sSQL += "     SHOP_ID=" + global.m_iShopCode.ToString();
			sSQL += " and USER_ID=" + m_sUSER_ID;
			sSQL += " Order by ";
			sSQL += "   POS_DATETIME ";
			sSQL += "  ,DEN_NO";
			sSQL += "";


			iRow = global.m_objDB.SQL_Select(sSQL, cData);

			// With no rows the list stays empty after the Clear above.
			if (iRow <= 0)
			{ 
				return;
			}

			// Columns 0 to 9 fill the first ten list columns in order. Six picked columns follow:
			// 6, 17, 5, 14, 15 and 4. The total of 16 matches the visit history headers.
			for (int i = 0; i < iRow; i++)
			{

				int j=0;

				ListViewItem oListViewItem = new ListViewItem();
				oListViewItem.Text = cData[i, j];
				j++;
				oListViewItem.SubItems.Add(cData[i, j]);
				j++;
				oListViewItem.SubItems.Add(cData[i, j]);
				j++;
				oListViewItem.SubItems.Add(cData[i, j]);
				j++;
				oListViewItem.SubItems.Add(cData[i, j]);
				j++;
				oListViewItem.SubItems.Add(cData[i, j]);
				j++;
				oListViewItem.SubItems.Add(cData[i, j]);
				j++;
				oListViewItem.SubItems.Add(cData[i, j]);
				j++;
				oListViewItem.SubItems.Add(cData[i, j]);
				j++;
				oListViewItem.SubItems.Add(cData[i, j]);
				j++;
				oListViewItem.SubItems.Add(cData[i, 6]);	//支払い
				oListViewItem.SubItems.Add(cData[i, 17]);   //小計
				oListViewItem.SubItems.Add(cData[i, 5]);   //種別
				oListViewItem.SubItems.Add(cData[i, 14]);   //施術者
				oListViewItem.SubItems.Add(cData[i, 15]);	 //指名
				oListViewItem.SubItems.Add(cData[i, 4]);	 //売上伝票
				

				this.listView_来店履歴.Items.Add(oListViewItem);
			}
		}
		catch (System.Exception)
		{
		}
	}

	/// <summary>
	/// 来店履歴をを表示
	/// </summary>
	void Show_来店履歴と支払_旧データ()
	{

		//リスト内クリア
		this.listView_来店履歴.Items.Clear();

		// global.m_iDATA_CONVERT_FLG of 0 means no converted data is configured, so only a message
		// is shown.
		if (global.m_iDATA_CONVERT_FLG == 0)
		{
			global.Show_MSG(this, new frmMsg(), "旧データはありません");
			return;
		}
		// The Access file must exist before the query, or the user gets a message instead of an
		// empty list.
		if (File.Exists(global.m_sDATA_CONVERT_OLD_FILE_PATH) == false)
		{
			global.Show_MSG(this, new frmMsg(), "旧データが見つかりませんでした");
			return;
		}



		try
		{
			int iRow;
			string sSQL;
			string[,] cData = new string[99, 99];
			clsStr oclsStr = new clsStr();

			sSQL = "";
			sSQL += " Select top 30 ";
			sSQL += "   ReceiptID ";					//0
			sSQL += "  ,UserID ";					//1
			sSQL += "  ,明細数 ";					//2
			sSQL += "  ,価格税込 ";					//3
			sSQL += "  ,値引価格 ";					//4
			sSQL += "  ,預金 ";						//5
			sSQL += "  ,御釣 ";						//6
			sSQL += "  ,支払方法ID ";				//7
			sSQL += "  ,支払方法名 ";				//8
			sSQL += "  ,保存日時 ";					//9
			sSQL += "  ,保存スタッフID ";			//10
			sSQL += "  ,更新日時 ";					//11
			sSQL += "  ,更新スタッフID ";			//12
			sSQL += "  ,主担当スタッフID ";			//13
			sSQL += "  ,主担当スタッフ名 ";			//14
			sSQL += "  ,主担当指名FLG ";			//15
			sSQL += "  ,新規FLG ";					//16
			sSQL += "  ,取消FLG ";					//17
			sSQL += "  ,確定FLG ";					//18
			sSQL += "  ,取消FLG ";					//19
			sSQL += "  ,確定FLG ";					//20
			sSQL += "  ,確定日付 ";					//21
			// The table is read through an IN clause naming the external Access file at
			// global.m_sDATA_CONVERT_OLD_FILE_PATH, using the same m_objDB connection.
			sSQL += " FROM D売上情報 IN '' [Ms Access;PWD=YOUR_DB_PASSWORD;DATABASE=" + global.m_sDATA_CONVERT_OLD_FILE_PATH + ";] ";
			sSQL += " where ";
			sSQL += "  UserID =" + m_sUSER_ID;
			sSQL += " Order by ";
			sSQL += "   保存日時 ";
			sSQL += "";


			iRow = global.m_objDB.SQL_Select(sSQL, cData);

			if (iRow <= 0)
			{
				return;
			}

			for (int i = 0; i < iRow; i++)
			{

				int j = 0;

				ListViewItem oListViewItem = new ListViewItem();
				// The first column is "OLD". It is followed by columns 0 to 8, then column 9, the
				// formatted amount of column 3, the fixed text "売上", and columns 14, 15 and 0.
				// That gives 16 values, matching the same headers used for current visits.
				oListViewItem.Text = "OLD";
				oListViewItem.SubItems.Add(cData[i, j]);
				j++;
				oListViewItem.SubItems.Add(cData[i, j]);
				j++;
				oListViewItem.SubItems.Add(cData[i, j]);
				j++;
				oListViewItem.SubItems.Add(cData[i, j]);
				j++;
				oListViewItem.SubItems.Add(cData[i, j]);
				j++;
				oListViewItem.SubItems.Add(cData[i, j]);
				j++;
				oListViewItem.SubItems.Add(cData[i, j]);
				j++;
				oListViewItem.SubItems.Add(cData[i, j]);
				j++;
				oListViewItem.SubItems.Add(cData[i, j]);
				j++;
				oListViewItem.SubItems.Add(cData[i, 9]);	//支払い
				oListViewItem.SubItems.Add(global.getKingaku(cData[i,3]));   //小計
				oListViewItem.SubItems.Add("売上");   //種別
				oListViewItem.SubItems.Add(cData[i, 14]);   //施術者
				oListViewItem.SubItems.Add(cData[i, 15]);	 //指名
				oListViewItem.SubItems.Add(cData[i, 0]);	 //売上伝票

				this.listView_来店履歴.Items.Add(oListViewItem);
			}
		}
		catch (System.Exception)
		{
		}
	}


	/// <summary>
	/// 画面表示
	/// </summary>
	/// <param name="sender"></param>
	/// <param name="e"></param>
	private void frm顧客基本データ_Shown(object sender, EventArgs e)
	{


		//選択中のUERIDの呼び出し
		if (m_sUSER_ID != "")
		{
			// Loads only when an ID was preset. Call_Data also ignores "0".
			Call_Data(m_sUSER_ID);
		}
	}




	private void Btn_ヘルプ_ClickButtonArea(object Sender, MouseEventArgs e)
	{
		// Both text arguments are passed empty to global.Show_HELP_Proc.
		global.Show_HELP_Proc(this, "", "");
	}
	private void Btn_閉じる_ClickButtonArea(object Sender, MouseEventArgs e)
	{
		// Closes the form without saving.
		Close();
	}


	void Show_POPUP(string m_sICON_ID, string m_sMSG)
	{
		// The icon ID is appended after "Btn_POPUP_ICON0". "3" finds Btn_POPUP_ICON03, while "10"
		// would look for Btn_POPUP_ICON010.
		string sControl = "Btn_POPUP_ICON0" + m_sICON_ID ;
		Image oImage = null ;
		// The search includes children (true) because the icon buttons sit inside groupBox1, not
		// directly on the form.
		Control[] ctrl = this.Controls.Find(sControl , true);
		if (ctrl.Length != 0)
		{
			// With no matching button the image stays null and the popup opens without an icon.
			oImage = ((CButtonLib.CButton)ctrl[0]).Image;
		}
		frmポップ通知 f = new frmポップ通知();
			f.label_MSG.Text = m_sMSG;
			f.Pic_ICON.Image = oImage;
			// ShowDialog blocks until the popup closes and makes this form its owner.
			f.ShowDialog(this);
	}

	#region //----- マウスイベント
	private void Panel_Header_MouseDown(object sender, MouseEventArgs e)
	{
		// Stores where inside the header the left button went down, used as the drag anchor.
		if ((e.Button & MouseButtons.Left) == MouseButtons.Left)
		{
			//新しく作ったPointオブジェクトを
			//mousePointフィールドに格納する
			mousePoint = new System.Drawing.Point(e.X, e.Y);
		}
	}

	private void Panel_Header_MouseMove(object sender, MouseEventArgs e)
	{
		if ((e.Button & MouseButtons.Left) == MouseButtons.Left)
		{
			//マウスの現在位置を求め
			//フォームの位置を変更する
			this.Left += e.X - mousePoint.X;
			// The header moves with the form, so e stays relative to it. Grabbed at (50,10) and
			// now at (60,12), the form moves by +10 horizontally and +2 vertically.
			this.Top += e.Y - mousePoint.Y;
		}
	}



	#endregion
}
}
