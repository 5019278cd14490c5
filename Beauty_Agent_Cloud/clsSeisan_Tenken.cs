using System;
using System.Linq;
using System.Windows.Forms;
using System.Data.SqlClient;
using System.Reflection;

	/// <summary>
	/// Builds the mid-day check (X) and the day-end closing (Z) for one shop, till, day and closing
	/// number, staging every total in temp_TRAN_SEISAN_Z before copying it into TRAN_SEISAN_Z.
	/// </summary>
	class clsSeisan_Tenken
	{
		/// <summary>
		/// Returns the settings object that is shared through global.cINI.
		/// </summary>
		private clsIniFile GetIniFile()
		{
			return global.cINI;
		}

		/// <summary>
		/// Returns the shared database object kept in global. Every SELECT, INSERT, UPDATE, DELETE,
		/// DROP and CREATE in this class goes through it. SQL_Select copies its result into the
		/// caller's string array, and its return value is used as the row count.
		/// </summary>
		private clsDB GetDB()
		{
			return global.m_objDB;
		}

		/// <summary>
		/// Returns 0 when the report has been built, and also when the row buffer fills. Returns -1
		/// with iErrorCode and strErr set when no closing number can be found (-998) or the day is
		/// already closed (-999), and -1 with strErr set when an exception is caught.
		/// </summary>
		public int proc_Exec_Seisan_Tenken
			(
			string strCORP_CODE,
			string m_sSHOP_ID,
			string m_sTERM_ID , 
			string m_sEOD_DATE , 
			string m_sEOD_NO ,
			string X_or_Z ,
			bool bStored ,
			bool bNebikiMaeJyunUriage,
			ref int iErrorCode,
			ref string strErr ,
			Label lblInfo1 ,
			Label lblInfo2
			)
		{
		// Holds the report-row code that is written into CODE_1 by each Set会計Z call. It is
		// reassigned before every call.
		int tlButton_Tenken_3OnClick=0;
		
		// Row and column cursors into strWK. Each aggregate query below returns a single row, so i
		// stays 0, and j steps across the selected columns in the same order as the SELECT list.
		int i;
		int j;

		//-------------------------
		//	内部用
		//-------------------------
		int int_Kubun;

		// Text for the first status label. It is built once the mode is known, so it can show
		// either the check label or the closing label together with the date.
		string m_sINFO;

		// Holds one SQL statement at a time. Each step resets it to "" or assigns a new string
		// before appending, so no text from an earlier statement is carried into the next one.
		string m_cb;
		//-------------------------

		try
		{
	
			//基本データ読み込み－－－－－－－－－－－－－－－－－－－－－－－
			global.cMST.Load_MST_ALL () ;
			
			// The flag values copied into the staged rows. Both stay 0 until the mode checks
			// further down, and those checks run before the first insert reads them.
			int strTENKEN_FLG = 0;
			int strSEISAN_FLG = 0;

			m_cb = "";

			// String helper that turns the caller's values into SQL text. GetVal is used on the
			// numeric keys, StrChange on text values and StrDateTime on dates, throughout this
			// method.
			clsStr clss = new clsStr () ;

			// Shared result buffer for the single-row totals. SQL_Select fills it, so only row 0
			// is read after each aggregate query.
			string[,] strWK = new string [3000,50] ;
			// Row count from the most recent SQL_Select. Only the header-limit check and the
			// voucher and name loops act on a count. The single-row totals read row 0 whatever the
			// count is.
			int cnt;

			// Integer passed as CODE_2 to Set会計Z. It is set to 0 before most summary calls, and
			// inside the voucher loop it carries the payment kind of each voucher group.
			int int_buf;
			string str_buf;

			cnt = 0;
			int_buf = 0;

			string s;
			// Progress text. SetInfoText repaints the label straight away, so the operator can see
			// each stage while the run goes on.
			s ="チェック中";
			SetInfoText (lblInfo1,s);
			SetInfoText (lblInfo2,"");

			// A closing number of "0" means the caller did not supply one, so the current value is
			// read from MST_SYSTEM for this shop and till.
			if ( clss.GetVal ( m_sEOD_NO) == "0" )
			{
				m_cb = m_cb ?? "" ;

				// Reads the current closing number from MST_SYSTEM. The row is keyed by shop,
				// till, section "SYSTEM" and item "EOD_NO".
				m_cb += " Select ITEM_VALUE from MST_SYSTEM " ;
				m_cb += " Where ";
				m_cb += "       SHOP_ID = " + clss.GetVal ( m_sSHOP_ID ) ;
				m_cb += " and   TERM_ID = " + clss.GetVal ( m_sTERM_ID ) ;
				m_cb += " and   SECTION_NAME = " + clss.StrChange ( "SYSTEM" ) ;
				m_cb += " and   ITEM_NAME = " + clss.StrChange ( "EOD_NO" ) ;

				// Array.Clear sets every cell back to null. A query that returns no rows therefore
				// cannot leave an older value sitting in strWK[0,0] to be read as its result.
				Array.Clear ( strWK , 0 , strWK.Length ) ;
				// The count is not needed here. The decision rests only on the value read from row
				// 0 on the next line.
				cnt = GetDB().SQL_Select ( m_cb , strWK ) ;
				// The value read here replaces the caller's "0" for every later query in this
				// method, including the duplicate check, the copy filters and every row that is
				// inserted.
				m_sEOD_NO = clss.GetVal ( strWK[0,0] ) ;
				// The number is still "0" when MST_SYSTEM has no such row or holds 0, so there is
				// no closing to build.
				if ( m_sEOD_NO == "0" )
				{
					// -998 tells the caller that no closing number exists. Nothing in the database
					// has been changed at this point, so the caller can simply report the error.
					iErrorCode = -998 ;
					strErr = "精算番号が取得できません" ;
					return (-1) ;

				}
			}


			//////////////////////////////////////////
			//	精算チェック
			//////////////////////////////////////////
			m_cb = "select EOD_NO from TRAN_SEISAN_Z" ;
			// Looks for a stored closing row for the same shop, till, date and closing number.
			// When such a row exists, its EOD_NO comes back in strWK[0,0], and the test below
			// treats a value above 0 as "found".
			m_cb +=	" Where ";
			m_cb += "       SHOP_ID   = " + clss.GetVal ( m_sSHOP_ID ) ;
			m_cb += " and   TERM_ID = " + clss.GetVal ( m_sTERM_ID ) ;
			m_cb += " and   EOD_DATE  = " + clss.StrDateTime ( m_sEOD_DATE ) ;
			m_cb += " and   EOD_NO    = " + clss.GetVal ( m_sEOD_NO   ) ;
			m_cb += " and   SEISAN_FLG= 1";

			Array.Clear ( strWK , 0 , strWK.Length ) ;
			cnt = GetDB().SQL_Select ( m_cb , strWK ) ;
			// A SEISAN_FLG = 1 row for the same key means a Z closing has already been stored.
			// Only "Z9" may continue past this check, and it clears those rows further down.
			if ( Convert.ToInt32 ( clss.GetVal ( strWK [0,0] ) ) > 0 && !(X_or_Z == "Z9"))
			{
				// -999 means the request was refused because the closing already exists. This
				// applies to "X" and "Z" alike, and no temp table or stored row has been touched
				// yet.
				iErrorCode = -999 ;
				strErr = "既に精算されています。実行出来ません" ;
				return (-1) ;
			}

			// Only "X" gets the check label. Both "Z" and "Z9" fall through to the closing label.
			if ( X_or_Z == "X" )
			{m_sINFO ="▷点検：";
				m_sINFO += "[点検日:" + m_sEOD_DATE + "]";
			}

			else
			{m_sINFO="▶精算：";
				m_sINFO += "[精算日:" + m_sEOD_DATE + "]";
			}

			// Shows the mode and the date on the first label. From here on the second label tracks
			// each stage of the run.
			SetInfoText (lblInfo1,m_sINFO);
			SetInfoText (lblInfo2,"クリア中");

			// Drops and recreates the temp tables, so every run starts from empty staging tables
			// that have known columns.
			proc_Exec_Seisan_Tenken_CreateTempTable ();
			// "Z9" removes every stored row for this closing, both checks and closings, and then
			// runs as a plain "Z". This lets an already-closed day be built again without tripping
			// the duplicate check above.
			if ( X_or_Z == "Z9" )
			{
				// Deletes every row for this shop, till, date and closing number, whatever its
				// flags, so the rebuilt closing replaces the old one rather than being added
				// beside it. The WHERE text here has line breaks between the conditions, which the
				// SQL parser treats as white space.
				m_cb = "";
				m_cb += " Delete ";
				m_cb += " From TRAN_SEISAN_Z";
				m_cb += " Where ";
				m_cb += "       SHOP_ID = " + clss.GetVal ( m_sSHOP_ID ) + Environment.NewLine;
				m_cb += " and   TERM_ID = " + clss.GetVal ( m_sTERM_ID )    + Environment.NewLine;
				m_cb += " and   EOD_DATE  = " + clss.StrDateTime ( m_sEOD_DATE ) + Environment.NewLine;
				m_cb += " and   EOD_NO    = " + clss.GetVal ( m_sEOD_NO ) + Environment.NewLine;

				GetDB().SQL_Execute ( m_cb ) ;

				// From this point on, "Z9" cannot be told apart from "Z". SEISAN_FLG becomes 1 and
				// every row is written as a closing.
				X_or_Z = "Z" ;

			}

			// Exactly one of the two flags becomes 1. X sets TENKEN_FLG and Z sets SEISAN_FLG, and
			// each report row carries both flags.
			if ( X_or_Z == "X" )
			{
				// TENKEN_FLG = 1 marks check rows. Check rows always carry SEISAN_FLG = 0, so the
				// cleanup delete further down removes them on the next run of the same closing.
				strTENKEN_FLG = 1;
			}

			if ( X_or_Z == "Z" )
			{
				// SEISAN_FLG = 1 marks closing rows. These survive later cleanup deletes, and they
				// trip the duplicate check above on any later run except "Z9".
				strSEISAN_FLG = 1;
			}

			//点検と精算をまとめてクリアする------
			m_cb = "Update TRAN_SEISAN_Z set TENKEN_FLG = 0 Where TENKEN_FLG is null";
			// Turns null flags in TRAN_SEISAN_Z into 0 for every shop and day. A null matches
			// neither SEISAN_FLG = 0 nor SEISAN_FLG = 1, so without this step old rows would
			// escape both the duplicate check and the cleanup delete.
			GetDB().SQL_Execute(m_cb);
			m_cb = "Update TRAN_SEISAN_Z set SEISAN_FLG = 0 Where SEISAN_FLG is null";
			GetDB().SQL_Execute(m_cb);
			// These deletes run after the tables were just recreated. Keep them if the drop/create
			// step is ever removed, because every total below assumes these tables hold only this
			// day's rows.
			m_cb = "delete from temp_TRAN_SEISAN_Z";
			GetDB().SQL_Execute(m_cb);
			m_cb = "delete from temp_TRAN_POS_TTL";
			GetDB().SQL_Execute(m_cb);
			m_cb = "delete from temp_TRAN_POS_ITEM";
			GetDB().SQL_Execute(m_cb);
			m_cb = "delete from temp_TRAN_POS_NEWARIBIKI";
			GetDB().SQL_Execute(m_cb);
			m_cb = "delete from temp_TRAN_POS_KAIKEI";
			GetDB().SQL_Execute(m_cb);
			m_cb = "delete from temp_TRAN_POS_GENKIN";
			GetDB().SQL_Execute(m_cb);
			//------------------------------------

			SetInfoText (lblInfo2,"基本データコピー中");

			// Each copy below pulls one source table into its temp twin for this shop, date and
			// closing number. There is no TERM_ID condition, so rows from every till of the shop
			// that share this date and closing number are copied, and only the steps that filter
			// on TERM_ID themselves are limited to one till.
			m_cb= "";
			// DUMMY_SURYO is loaded as the constant 1 on every copied row. After the sign flip
			// below, sum(DUMMY_SURYO) counts rows: sales count +1, and returns and register minus
			// count -1.
			m_cb += "insert into temp_TRAN_POS_ITEM(SHOP_ID,TERM_ID,EOD_DATE,EOD_NO,DEN_NO,LINE_NO,KUBUN,POS_DATETIME,LINE_DELETE_FLG,DELETE_FLG,BUMON_CODE,ITEM_CODE ,PLU_CODE,PLU_NAME,SURYO,TANKA_KOMI,TANKA_NUKI,TANKA_ZEI,KINGAKU_KOMI,KINGAKU_NUKI,KINGAKU_ZEI,USER_ID,LINE_DELETE_ID,LINE_DELETE_RIYU,NEWARIBIKI_ID,NEWARIBIKI_GAKU,NEWARIBIKI_NAME,HIURIAGE_FLG,BUMON_KUBUN,RYOUKIN_MEMO,CREATE_DATE,CREATE_STAFF_ID,UPDATE_DATE,UPDATE_STAFF_ID,DUMMY_SURYO)";
			// Columns are matched by position, not by name. The source's BUMON_ID lands in
			// BUMON_CODE, and the literal 1 at the end fills DUMMY_SURYO on every copied line.
			m_cb += " select SHOP_ID,TERM_ID,EOD_DATE,EOD_NO,DEN_NO,LINE_NO,KUBUN,POS_DATETIME,LINE_DELETE_FLG,DELETE_FLG,BUMON_ID,ITEM_CODE ,PLU_CODE,PLU_NAME,SURYO,TANKA_KOMI,TANKA_NUKI,TANKA_ZEI,KINGAKU_KOMI,KINGAKU_NUKI,KINGAKU_ZEI,USER_ID,LINE_DELETE_ID,LINE_DELETE_RIYU,NEWARIBIKI_ID,NEWARIBIKI_GAKU,NEWARIBIKI_NAME,HIURIAGE_FLG,BUMON_KUBUN,RYOUKIN_MEMO,CREATE_DATE,CREATE_STAFF_ID,UPDATE_DATE,UPDATE_STAFF_ID,1 ";
			m_cb += " from TRAN_POS_ITEM" ;
			m_cb +=	" Where " +
				" SHOP_ID=" + clss.GetVal ( m_sSHOP_ID ) +
				" and " +
				"EOD_DATE=" + clss.StrDateTime ( m_sEOD_DATE ) +
				" and " +
				"EOD_NO=" + clss.GetVal ( m_sEOD_NO ) ;
			GetDB().SQL_Execute(m_cb);

			m_cb="";
			m_cb+="insert into temp_TRAN_POS_TTL(SHOP_ID,TERM_ID,EOD_DATE,EOD_NO,DEN_NO,KUBUN,POS_DATETIME,DELETE_FLG,MOTO_DEN_No,YOYAKU_ID,USER_ID,USER_NAME,USER_SHOP_ID,STAFF_CODE,MAIN_STAFF_NAME,Item_GyouSu,Goukei_Kingaku_Komi,Goukei_Kingaku_Nuki,Goukei_Kingaku_Zei,Newaribiki_Gaku,AZUKARI_Gaku,TURI,SYOHINKEN_TURI,PREPAID_ID,REGMINUS_FLG,RYOSYUSYO_FLG,HIURIAGE_FLG,LINE_DELETE_ID,LINE_DELETE_RIYU,CREATE_DATE,CREATE_STAFF_ID,UPDATE_DATE,UPDATE_STAFF_ID,DUMMY_SURYO)"	;
			// MAIN_STAFF_ID in the source lands in STAFF_CODE in the temp table. Every staff
			// breakdown and every receipt list groups on that column.
			m_cb+="	select SHOP_ID,TERM_ID,EOD_DATE,EOD_NO,DEN_NO,KUBUN,POS_DATETIME,DELETE_FLG,MOTO_DEN_No,YOYAKU_ID,USER_ID,USER_NAME,USER_SHOP_ID,MAIN_STAFF_ID,MAIN_STAFF_NAME,Item_GyouSu,Goukei_Kingaku_Komi,Goukei_Kingaku_Nuki,Goukei_Kingaku_Zei,Newaribiki_Gaku,AZUKARI_Gaku,TURI,SYOHINKEN_TURI,PREPAID_ID,REGMINUS_FLG,RYOSYUSYO_FLG,HIURIAGE_FLG,LINE_DELETE_ID,LINE_DELETE_RIYU,CREATE_DATE,CREATE_STAFF_ID,UPDATE_DATE,UPDATE_STAFF_ID,1 ";
			m_cb+="	from TRAN_POS_TTL" ;
			m_cb +=	" Where " +
				" SHOP_ID=" + clss.GetVal ( m_sSHOP_ID ) +
				" and " +
				"EOD_DATE=" + clss.StrDateTime ( m_sEOD_DATE ) +
				" and " +
				"EOD_NO=" + clss.GetVal ( m_sEOD_NO ) ;
			GetDB().SQL_Execute(m_cb);

			m_cb="";
			m_cb+="insert into temp_TRAN_POS_NEWARIBIKI ";
			m_cb+="(SHOP_ID,TERM_ID,EOD_DATE,EOD_NO,DEN_NO,LINE_No,KUBUN,POS_DATETIME,DELETE_FLG,NEWARIBIKI_TYPE,NEWARIBIKI_CODE,NEWARIBIKI_GAKU,NEWARIBIKI_LINE_NO,WARIBIKI_RITSU,HIURIAGE_FLG,CREATE_DATE,CREATE_STAFF_ID,UPDATE_DATE,UPDATE_STAFF_ID,DUMMY_SURYO) ";
			// The source's NEWARIBIKI_ID lands in NEWARIBIKI_CODE, which the discount lists group
			// by and which the name lookups use as their key.
			m_cb+="	select SHOP_ID,TERM_ID,EOD_DATE,EOD_NO,DEN_NO,LINE_No,KUBUN,POS_DATETIME,DELETE_FLG,NEWARIBIKI_TYPE,NEWARIBIKI_ID,NEWARIBIKI_GAKU,NEWARIBIKI_LINE_NO,WARIBIKI_RITSU,HIURIAGE_FLG,CREATE_DATE,CREATE_STAFF_ID,UPDATE_DATE,UPDATE_STAFF_ID, 1 ";
			m_cb+="	from TRAN_POS_NEWARIBIKI ";
			m_cb +=	" Where " +
				" SHOP_ID=" + clss.GetVal ( m_sSHOP_ID ) +
				" and " +
				"EOD_DATE=" + clss.StrDateTime ( m_sEOD_DATE ) +
				" and " +
				"EOD_NO=" + clss.GetVal ( m_sEOD_NO ) ;
			GetDB().SQL_Execute(m_cb);

			m_cb="";
			m_cb+="insert into temp_TRAN_POS_KAIKEI";
			m_cb+="(SHOP_ID,TERM_ID,EOD_DATE,EOD_NO,DEN_NO,LINE_NO,KUBUN,POS_DATETIME,DELETE_FLG,KAIKEI_NAME,KAIKEI_TYPE,KAIKEI_ID,KAIKEI_QTY,KAIKEI_AZUKARI,KAIKEI_URIAGE,GENKIN_TURI,SYOHINKEN_TURI,CARD_NUMBER,CARD_NAME,MEMBER_ID,TOKUISAKI_CODE,TOKUISAKI_NAME,COUPON_CODE,CARD_GAISYA_CODE,HIURIAGE_FLG,CREATE_DATE,CREATE_STAFF_ID,UPDATE_DATE,UPDATE_STAFF_ID,DUMMY_SURYO)";
			// TOKUISAKI_ID, COUPON_ID and CARD_GAISYA_ID are copied into the _CODE columns that
			// the credit, coupon and card-brand filters test further down.
			m_cb+="	select SHOP_ID,TERM_ID,EOD_DATE,EOD_NO,DEN_NO,LINE_NO,KUBUN,POS_DATETIME,DELETE_FLG,KAIKEI_NAME,KAIKEI_TYPE,KAIKEI_ID,KAIKEI_QTY,KAIKEI_AZUKARI,KAIKEI_URIAGE,GENKIN_TURI,SYOHINKEN_TURI,CARD_NUMBER,CARD_NAME,MEMBER_ID,TOKUISAKI_ID,TOKUISAKI_NAME,COUPON_ID,CARD_GAISYA_ID,HIURIAGE_FLG,CREATE_DATE,CREATE_STAFF_ID,UPDATE_DATE,UPDATE_STAFF_ID,1";
			m_cb+="	from TRAN_POS_KAIKEI" ;
			m_cb +=	" Where " +
				" SHOP_ID=" + clss.GetVal ( m_sSHOP_ID ) +
				" and " +
				"EOD_DATE=" + clss.StrDateTime ( m_sEOD_DATE ) +
				" and " +
				"EOD_NO=" + clss.GetVal ( m_sEOD_NO ) ;
			GetDB().SQL_Execute(m_cb);

			m_cb="";
			m_cb+="insert into temp_TRAN_POS_GENKIN";
			m_cb+="(SHOP_ID,TERM_ID,EOD_DATE,EOD_NO,DEN_NO,KUBUN,POS_DATETIME,RIYUU_CODE,NOTE10000_SURYO,NOTE10000_KINGAKU,NOTE5000_SURYO,NOTE5000_KINGAKU,NOTE2000_SURYO,NOTE2000_KINGAKU,NOTE1000_SURYO,NOTE1000_KINGAKU,COIN500_SURYO,COIN500_KINGAKU,COIN100_SURYO,COIN100_KINGAKU,COIN50_SURYO,COIN50_KINGAKU,COIN10_SURYO,COIN10_KINGAKU,COIN5_SURYO,COIN5_KINGAKU,COIN1_SURYO,COIN1_KINGAKU,RYOUGAE_KINSYU,KINGAKU,DUMMY_SURYO)" ;
			// Drawer records hold a count (SURYO) and an amount (KINGAKU) for each note and coin.
			// The float, pay-out, pay-in, pick-up and final-count figures add up the ten KINGAKU
			// columns.
			m_cb+="	select SHOP_ID,TERM_ID,EOD_DATE,EOD_NO,DEN_NO,KUBUN,POS_DATETIME,RIYUU_CODE,NOTE10000_SURYO,NOTE10000_KINGAKU,NOTE5000_SURYO,NOTE5000_KINGAKU,NOTE2000_SURYO,NOTE2000_KINGAKU,NOTE1000_SURYO,NOTE1000_KINGAKU,COIN500_SURYO,COIN500_KINGAKU,COIN100_SURYO,COIN100_KINGAKU,COIN50_SURYO,COIN50_KINGAKU,COIN10_SURYO,COIN10_KINGAKU,COIN5_SURYO,COIN5_KINGAKU,COIN1_SURYO,COIN1_KINGAKU,RYOUGAE_KINSYU,KINGAKU,1 ";
			m_cb+="	from TRAN_POS_GENKIN " ;
			m_cb +=	" Where " +
				" SHOP_ID=" + clss.GetVal ( m_sSHOP_ID ) +
				" and " +
				"EOD_DATE=" + clss.StrDateTime ( m_sEOD_DATE ) +
				" and " +
				"EOD_NO=" + clss.GetVal ( m_sEOD_NO ) ;
			GetDB().SQL_Execute(m_cb);


			m_cb="";
			m_cb+="insert into temp_TRAN_POS_KINKEN";
			m_cb+="(SHOP_ID,TERM_ID,EOD_DATE,EOD_NO,DEN_NO,LINE_NO,KUBUN,POS_DATETIME,LINE_DELETE_FLG,DELETE_FLG,BUMON_CODE,ITEM_CODE,KINKEN_CODE,KINKEN_NAME,SURYO,TANKA_KOMI,TANKA_NUKI,TANKA_ZEI,KINGAKU_KOMI,KINGAKU_NUKI,KINGAKU_ZEI,HIURIAGE_FLG,CREATE_DATE,CREATE_STAFF_ID,UPDATE_DATE,UPDATE_STAFF_ID,DUMMY_SURYO,NYUKIN_KUBUN)";
			// Voucher sale lines. NYUKIN_KUBUN, copied last, later becomes the payment-kind code
			// of the 898 and 1108 voucher rows.
			m_cb+="	select SHOP_ID,TERM_ID,EOD_DATE,EOD_NO,DEN_NO,LINE_NO,KUBUN,POS_DATETIME,LINE_DELETE_FLG,DELETE_FLG,BUMON_CODE,ITEM_CODE,KINKEN_CODE,KINKEN_NAME,SURYO,TANKA_KOMI,TANKA_NUKI,TANKA_ZEI,KINGAKU_KOMI,KINGAKU_NUKI,KINGAKU_ZEI,HIURIAGE_FLG,CREATE_DATE,CREATE_STAFF_ID,UPDATE_DATE,UPDATE_STAFF_ID,1,NYUKIN_KUBUN ";
			m_cb+="	from TRAN_POS_KINKEN " ;
			m_cb +=	" Where " +
				" SHOP_ID=" + clss.GetVal ( m_sSHOP_ID ) +
				" and " +
				"EOD_DATE=" + clss.StrDateTime ( m_sEOD_DATE ) +
				" and " +
				"EOD_NO=" + clss.GetVal ( m_sEOD_NO ) ;
			GetDB().SQL_Execute(m_cb);
			

			// Upper limit on the number of receipt headers that one run accepts.
			int totalRows = 9999;
			string[,] wkseisan_line = new string [totalRows,50];

			SetInfoText (lblInfo2, "合計行データチェック中");
			m_cb="";
			// Counts the copied receipt headers. The sort order has no effect on the count.
			m_cb += " Select DEN_NO from temp_TRAN_POS_TTL ";
			m_cb += " order by DEN_NO " ;

			// This query only counts the headers so the limit can be checked. Past 9999 the run
			// stops with a message and returns 0, and nothing is written to TRAN_SEISAN_Z.
			cnt = GetDB().SQL_Select ( m_cb , strWK );

			// With totalRows at 9999, a count of 9999 still continues and a count of 10000 stops
			// the run.
			if ( cnt > totalRows )
			{
				// The message box waits for the operator. By now the temp tables hold copied rows,
				// but TRAN_SEISAN_Z has only had its null flags set to 0 and, for "Z9", the stored
				// rows of this closing deleted.
				System.Windows.Forms.MessageBox.Show ( "バッファオーバー：" + cnt );
				return ( 0 );
			}

			// KUBUN 2 and 3 rows are stored with positive amounts. Negating them here lets a
			// single sum() over KUBUN 1, 2 and 3 net returns and register-minus entries against
			// sales. For example, a sale of 1000 plus a return of 300 gives sum = 1000 + (-300) =
			// 700.
			m_cb = "";
			// Item lines: quantity, amounts, tax, line discount and the row counter are all
			// negated for returns and register-minus lines.
			m_cb += " Update temp_TRAN_POS_ITEM " + Environment.NewLine;
			m_cb += " Set " + Environment.NewLine;
			m_cb += "   SURYO           = SURYO           * -1" + Environment.NewLine;
			m_cb += "  ,KINGAKU_NUKI    = KINGAKU_NUKI    * -1" + Environment.NewLine;
			m_cb += "  ,KINGAKU_KOMI    = KINGAKU_KOMI    * -1" + Environment.NewLine;
			m_cb += "  ,Kingaku_Zei     = Kingaku_Zei     * -1" + Environment.NewLine;
			m_cb += "  ,NEWARIBIKI_GAKU = NEWARIBIKI_GAKU * -1" + Environment.NewLine;
			m_cb += "  ,DUMMY_SURYO  = DUMMY_SURYO * -1" + Environment.NewLine;
			m_cb += " Where KUBUN = 2 or KUBUN = 3            " + Environment.NewLine;
			GetDB().SQL_Execute( m_cb );

			m_cb = "";
			// Receipt headers: change, voucher change, line count, total including tax, amount
			// tendered, receipt discount, tax and the counter are negated. Columns that are not
			// listed keep their stored sign.
			m_cb += " Update temp_TRAN_POS_TTL " + Environment.NewLine;
			m_cb += " Set " + Environment.NewLine;
			m_cb += "  TURI                =    TURI                * -1" + Environment.NewLine;
			m_cb += " ,SYOHINKEN_TURI      =    SYOHINKEN_TURI      * -1" + Environment.NewLine;
			m_cb += " ,Item_GyouSu         =    Item_GyouSu         * -1" + Environment.NewLine;
			m_cb += " ,Goukei_Kingaku_Komi =    Goukei_Kingaku_Komi * -1" + Environment.NewLine;
			m_cb += " ,AZUKARI_Gaku        =    AZUKARI_Gaku        * -1" + Environment.NewLine;
			m_cb += " ,NEWARIBIKI_GAKU     =    NEWARIBIKI_GAKU     * -1" + Environment.NewLine;
			m_cb += " ,Goukei_Kingaku_Zei     =    Goukei_Kingaku_Zei     * -1" + Environment.NewLine;
			m_cb += " ,DUMMY_SURYO     =    DUMMY_SURYO     * -1" + Environment.NewLine;
			m_cb += " Where KUBUN = 2 or KUBUN = 3";
			GetDB().SQL_Execute( m_cb );

			m_cb = "";
			// Discount lines: only the amount and the counter are negated.
			m_cb += " Update temp_TRAN_POS_NEWARIBIKI" + Environment.NewLine;
			m_cb += "	Set " + Environment.NewLine;
			m_cb += "	 NEWARIBIKI_GAKU = NEWARIBIKI_GAKU * -1" + Environment.NewLine;
			m_cb += "  ,DUMMY_SURYO  = DUMMY_SURYO * -1" + Environment.NewLine;
			m_cb += "	where KUBUN = 2 or KUBUN = 3" + Environment.NewLine;
			GetDB().SQL_Execute( m_cb );
			
			m_cb = "";
			// Tender lines: quantity, amount tendered, amount sold, cash change, voucher change
			// and the counter are negated.
			m_cb += " Update temp_TRAN_POS_KAIKEI" + Environment.NewLine;
			m_cb += " Set " + Environment.NewLine;
			m_cb += "  KAIKEI_QTY        = KAIKEI_QTY     * -1" + Environment.NewLine;
			m_cb += " ,KAIKEI_AZUKARI    = KAIKEI_AZUKARI * -1" + Environment.NewLine;
			m_cb += " ,KAIKEI_URIAGE     = KAIKEI_URIAGE  * -1" + Environment.NewLine;
			m_cb += " ,GENKIN_TURI       = GENKIN_TURI    * -1" + Environment.NewLine;
			m_cb += " ,SYOHINKEN_TURI    = SYOHINKEN_TURI * -1" + Environment.NewLine;
			m_cb += "  ,DUMMY_SURYO  = DUMMY_SURYO * -1" + Environment.NewLine;
			m_cb += " Where KUBUN = 2 or KUBUN = 3" + Environment.NewLine;
			GetDB().SQL_Execute( m_cb );

			m_cb = "";
			// The same negation on temp_TRAN_POS_KAIKEI2, whose rows feed the rate-scaled credit
			// figures 87, 88 and 861. It runs before the rate pass on the next line, so each
			// scaled amount keeps its negated sign.
			m_cb += " Update temp_TRAN_POS_KAIKEI2" + Environment.NewLine;
			m_cb += " Set " + Environment.NewLine;
			m_cb += "  KAIKEI_QTY        = KAIKEI_QTY     * -1" + Environment.NewLine;
			m_cb += " ,KAIKEI_AZUKARI    = KAIKEI_AZUKARI * -1" + Environment.NewLine;
			m_cb += " ,KAIKEI_URIAGE     = KAIKEI_URIAGE  * -1" + Environment.NewLine;
			m_cb += " ,GENKIN_TURI       = GENKIN_TURI    * -1" + Environment.NewLine;
			m_cb += " ,SYOHINKEN_TURI    = SYOHINKEN_TURI * -1" + Environment.NewLine;
			m_cb += "  ,DUMMY_SURYO  = DUMMY_SURYO * -1" + Environment.NewLine;
			m_cb += " Where KUBUN = 2 or KUBUN = 3" + Environment.NewLine;
			GetDB().SQL_Execute( m_cb );

			//計算得意先料率
			Set_計算_得意先_掛率_Proc();
			
			// Voucher lines get the same negation as item lines. There is no discount column here.
			m_cb = "";
			m_cb += " Update temp_TRAN_POS_KINKEN" + Environment.NewLine;
			m_cb += " Set " + Environment.NewLine;
			m_cb += "   SURYO           = SURYO           * -1" + Environment.NewLine;
			m_cb += "  ,KINGAKU_NUKI    = KINGAKU_NUKI    * -1" + Environment.NewLine;
			m_cb += "  ,KINGAKU_KOMI    = KINGAKU_KOMI    * -1" + Environment.NewLine;
			m_cb += "  ,Kingaku_Zei     = Kingaku_Zei     * -1" + Environment.NewLine;
			m_cb += "  ,DUMMY_SURYO     = DUMMY_SURYO     * -1" + Environment.NewLine;
			m_cb += " Where KUBUN = 2 or KUBUN = 3            " + Environment.NewLine;
			GetDB().SQL_Execute( m_cb );


			m_cb = "";
			// The same negation for the lines in temp_TRAN_POS_TEIKI.
			m_cb += " Update temp_TRAN_POS_TEIKI" + Environment.NewLine;
			m_cb += " Set " + Environment.NewLine;
			m_cb += "   SURYO           = SURYO           * -1" + Environment.NewLine;
			m_cb += "  ,KINGAKU_NUKI    = KINGAKU_NUKI    * -1" + Environment.NewLine;
			m_cb += "  ,KINGAKU_KOMI    = KINGAKU_KOMI    * -1" + Environment.NewLine;
			m_cb += "  ,Kingaku_Zei     = Kingaku_Zei     * -1" + Environment.NewLine;
			m_cb += "  ,DUMMY_SURYO     = DUMMY_SURYO     * -1" + Environment.NewLine;
			m_cb += " Where KUBUN = 2 or KUBUN = 3            " + Environment.NewLine;
			GetDB().SQL_Execute( m_cb );

			// Unclosed rows from earlier check runs of this closing are deleted, so only the
			// newest check stays beside any stored closing.
			m_cb = "";
			// This runs after the null flags were turned into 0, so older rows whose SEISAN_FLG
			// was null are caught by this delete as well.
			m_cb += " Delete From TRAN_SEISAN_Z";
			m_cb += " Where ";
			m_cb += "       SHOP_ID   =" + clss.GetVal ( m_sSHOP_ID ) + Environment.NewLine;
			m_cb += " and   TERM_ID =" + clss.GetVal ( m_sTERM_ID )    + Environment.NewLine;
			m_cb += " and   EOD_DATE  =" + clss.StrDateTime ( m_sEOD_DATE ) + Environment.NewLine;
			m_cb += " and   EOD_NO    =" + clss.GetVal ( m_sEOD_NO ) + Environment.NewLine;
			m_cb += " and   SEISAN_FLG=0" + Environment.NewLine;
			GetDB().SQL_Execute( m_cb ) ;


			/////////////////////////
			//時間帯別　商品
			/////////////////////////
			SetInfoText (lblInfo2, "時間帯別-商品 作成中");
			// EOD_DIV 14: item × hour. CODE_1 is PLU_CODE and CODE_2 is the hour. DATA_1 holds the
			// row count, DATA_2 the quantity, DATA_3 the tax-inclusive amount and DATA_4 the
			// discount.
			m_cb = "insert into temp_TRAN_SEISAN_Z (SHOP_ID,TERM_ID,EOD_DATE,EOD_NO,EOD_DIV,CODE_1,CODE_2,CODE_3,STR_A,STR_B,DATA_1,DATA_2,DATA_3,DATA_4,DATA_5,DATA_6,DATA_7,DATA_8,DATA_9,DATA_10,SEISAN_FLG,TENKEN_FLG,CREATE_DATE,UPDATE_DATE) ";
			
			// The constant columns are spliced in from the caller's strings, so every staged row
			// carries this shop, till, date and closing number, even when the source line came
			// from another till.
			m_cb += " select ";
			m_cb += " " + m_sSHOP_ID ;
			m_cb += "," + m_sTERM_ID ;
			m_cb += "," + clss.StrDateTime ( m_sEOD_DATE );
			m_cb += "," + m_sEOD_NO ;
			m_cb += ",14";
			m_cb += ",PLU_CODE ";
			// Mid(...,12,2) takes the two-digit hour. In "2024/05/01 14:23:05" the characters from
			// position 12 are "14".
			m_cb += ",Mid(Format(pos_datetime,'yyyy/MM/dd HH:mm:ss'),12,2)";
			// CODE_3, STR_A and STR_B start empty. The name pass later fills STR_A, and the
			// hour-label pass fills STR_B.
			m_cb += ",''";
			m_cb += ",''";
			m_cb += ",''";
			// Net line count: each sale line adds 1, and each return or register-minus line
			// subtracts 1.
			m_cb += ",sum(DUMMY_SURYO)";
			m_cb += ",sum(SURYO)";
			// Tax-inclusive line amount, with returns already negative. For example, three sale
			// lines of 1000 and one return line of 1000 give 3000 - 1000 = 2000.
			m_cb += ",sum(KINGAKU_KOMI)";
			m_cb += ",sum(NEWARIBIKI_GAKU)";
			// DATA_5 to DATA_10 are 0 for this division.
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			// Flags as decided above: "1,0" for a closing and "0,1" for a check, in SEISAN_FLG
			// then TENKEN_FLG order.
			m_cb += "," + strSEISAN_FLG.ToString();
			m_cb += "," + strTENKEN_FLG.ToString();
			// Both dates take the time at which this statement is built, formatted by StrDateTime.
			m_cb += "," + clss.StrDateTime ( System.DateTime.Now.ToString() );
			m_cb += "," + clss.StrDateTime ( System.DateTime.Now.ToString() );
			m_cb += " From   temp_TRAN_POS_ITEM" ;

			// Voided lines and non-sales rows (HIURIAGE_FLG <> 0) are left out of every sales
			// breakdown.
			m_cb += " Where LINE_DELETE_FLG = 0 and (KUBUN = 1 or KUBUN = 2 or KUBUN = 3)";
			m_cb += " and    HIURIAGE_FLG = 0";

			// GROUP BY repeats the exact hour expression used in the select list. A different
			// expression in either place would split the hours differently or make the query
			// invalid.
			m_cb += " Group by PLU_CODE,Mid(Format(pos_datetime,'yyyy/MM/dd HH:mm:ss'),12,2)";
			GetDB().SQL_Execute(m_cb);	



			/////////////////////////
			//時間帯別部門
			/////////////////////////
			SetInfoText(lblInfo2 , "時間帯別-部門 作成中");
			// EOD_DIV 13: department × hour, rolled up from the EOD_DIV 14 rows. It must run after
			// those rows exist. Items with no MST_POS_ITEM match drop out because of the inner
			// join.
			m_cb = "insert into temp_TRAN_SEISAN_Z (SHOP_ID,TERM_ID,EOD_DATE,EOD_NO,EOD_DIV,CODE_1,CODE_2,CODE_3,STR_A,STR_B,DATA_1,DATA_2,DATA_3,DATA_4,DATA_5,DATA_6,DATA_7,DATA_8,DATA_9,DATA_10,SEISAN_FLG,TENKEN_FLG,CREATE_DATE,UPDATE_DATE) ";
			// The key columns come from the EOD_DIV 14 rows themselves, so shop, till, date and
			// closing number match what was staged.
			m_cb +=  " select ";
			m_cb += "   z.SHOP_ID ";
			m_cb += "  ,z.TERM_ID";
			m_cb += "  ,z.EOD_DATE";
			m_cb += "  ,z.EOD_NO";
			m_cb += "  ,13";
			// The department comes from the item master, not from the BUMON_CODE stored on the
			// sale line.
			m_cb += "  ,s.BUMON_CODE";
			m_cb += "  ,z.CODE_2";
			m_cb += "  ,z.CODE_3";
			m_cb += "  ,'' ";
			m_cb += "  ,'' ";
			// All ten DATA columns are summed across every item of one department in one hour. For
			// example, two items with 3 and 5 lines at 14:00 give DATA_1 = 8.
			m_cb += "  ,sum(DATA_1)";
			m_cb += "  ,sum(DATA_2)";
			m_cb += "  ,sum(DATA_3)";
			m_cb += "  ,sum(DATA_4)";
			m_cb += "  ,sum(DATA_5)";
			m_cb += "  ,sum(DATA_6)";
			m_cb += "  ,sum(DATA_7)";
			m_cb += "  ,sum(DATA_8)";
			m_cb += "  ,sum(DATA_9)";
			m_cb += "  ,sum(DATA_10)";
			// Every staged row carries the same flags, so max() simply passes them through the
			// grouping.
			m_cb += "  ,max(SEISAN_FLG)";
			m_cb += "  ,max(TENKEN_FLG)";
			m_cb += "  ," + clss.StrDateTime ( System.DateTime.Now.ToString() );
			m_cb += "  ," + clss.StrDateTime ( System.DateTime.Now.ToString() );
			m_cb += " From temp_TRAN_SEISAN_Z z, MST_POS_ITEM s " ;
			// CODE_1 is text, so ITEM_CODE is converted with Cstr for the join. This join matches
			// PLU_CODE (stored in CODE_1) against ITEM_CODE.
			m_cb += " Where z.CODE_1 = Cstr(s.ITEM_CODE) and EOD_DIV = 14 ";
			m_cb += " Group by ";
			m_cb += " " ;
			m_cb += "  z.SHOP_ID ";
			m_cb += " ,z.TERM_ID";
			m_cb += " ,z.EOD_DATE";
			m_cb += " ,z.EOD_NO";
			m_cb += " ,s.BUMON_CODE";
			m_cb += " ,z.CODE_2";
			m_cb += " ,z.CODE_3";

			GetDB().SQL_Execute(m_cb );	

			/////////////////////////
			//部門
			/////////////////////////
			SetInfoText (lblInfo2, "部門別 作成中");
			m_cb="";
			// EOD_DIV 3: department totals over all hours, summed from EOD_DIV 13.
			m_cb += "insert into temp_TRAN_SEISAN_Z (SHOP_ID,TERM_ID,EOD_DATE,EOD_NO,EOD_DIV,CODE_1,CODE_2,CODE_3,STR_A,STR_B,DATA_1,DATA_2,DATA_3,DATA_4,DATA_5,DATA_6,DATA_7,DATA_8,DATA_9,DATA_10,SEISAN_FLG,TENKEN_FLG,CREATE_DATE,UPDATE_DATE) ";
			// CODE_2 is set to '' so that all hours of a department collapse into one row. For
			// example, 8 lines at 14:00 and 4 lines at 15:00 give DATA_1 = 12.
			m_cb +=  " select   z.SHOP_ID ,z.TERM_ID ,z.EOD_DATE ,z.EOD_NO ,3 ,z.CODE_1 ,'' ,'' ,'' ,'' ,sum(DATA_1) ,sum(DATA_2) ,sum(DATA_3) ,sum(DATA_4) ,sum(DATA_5) ,sum(DATA_6) ,sum(DATA_7) ,sum(DATA_8) ,sum(DATA_9) ,sum(DATA_10) ,max(SEISAN_FLG) ,max(TENKEN_FLG) ";
			m_cb += "," + clss.StrDateTime ( System.DateTime.Now.ToString() );
			m_cb += "," + clss.StrDateTime ( System.DateTime.Now.ToString() );
			m_cb += " from temp_TRAN_SEISAN_Z z";
			// Reads only the department × hour rows, so items that were dropped from EOD_DIV 13
			// for want of a master match are missing here too.
			m_cb += " Where EOD_DIV = 13";
			m_cb += " group by   z.SHOP_ID ,z.TERM_ID ,z.EOD_DATE ,z.EOD_NO ,z.CODE_1";
			GetDB().SQL_Execute(m_cb );	

			/////////////////////////
			//商品
			/////////////////////////
			SetInfoText (lblInfo2, "商品別 作成中");
			m_cb="";
			// EOD_DIV 4: item totals over all hours, summed from EOD_DIV 14.
			m_cb += "insert into temp_TRAN_SEISAN_Z (SHOP_ID,TERM_ID,EOD_DATE,EOD_NO,EOD_DIV,CODE_1,CODE_2,CODE_3,STR_A,STR_B,DATA_1,DATA_2,DATA_3,DATA_4,DATA_5,DATA_6,DATA_7,DATA_8,DATA_9,DATA_10,SEISAN_FLG,TENKEN_FLG,CREATE_DATE,UPDATE_DATE) ";
			// Grouped on CODE_1 alone, which is the PLU code, so each item gets one row whatever
			// the hour.
			m_cb +=  " select   z.SHOP_ID ,z.TERM_ID ,z.EOD_DATE ,z.EOD_NO ,4 ,z.CODE_1 ,'' ,'' ,'' ,'' ,sum(DATA_1) ,sum(DATA_2) ,sum(DATA_3) ,sum(DATA_4) ,sum(DATA_5) ,sum(DATA_6) ,sum(DATA_7) ,sum(DATA_8) ,sum(DATA_9) ,sum(DATA_10) ,max(SEISAN_FLG) ,max(TENKEN_FLG) ";
			m_cb += "," + clss.StrDateTime ( System.DateTime.Now.ToString() );
			m_cb += "," + clss.StrDateTime ( System.DateTime.Now.ToString() );
			m_cb += " from temp_TRAN_SEISAN_Z z";
			// Built straight from EOD_DIV 14, so, unlike the department totals, it keeps items
			// that have no master row.
			m_cb += " Where EOD_DIV = 14";
			m_cb += " group by   z.SHOP_ID ,z.TERM_ID ,z.EOD_DATE ,z.EOD_NO ,z.CODE_1";
			GetDB().SQL_Execute(m_cb );	

			/////////////////////////
			//時間帯別
			/////////////////////////
			SetInfoText (lblInfo2 , "時間帯別 作成中");
			m_cb= "";
			// EOD_DIV 5: hourly totals from the receipt headers. DATA_3 is the receipt total less
			// the whole-receipt discount.
			m_cb += "insert into temp_TRAN_SEISAN_Z (SHOP_ID,TERM_ID,EOD_DATE,EOD_NO,EOD_DIV,CODE_1,CODE_2,CODE_3,STR_A,STR_B,DATA_1,DATA_2,DATA_3,DATA_4,DATA_5,DATA_6,DATA_7,DATA_8,DATA_9,DATA_10,SEISAN_FLG,TENKEN_FLG,CREATE_DATE,UPDATE_DATE) ";
			
			m_cb += " select ";
			m_cb += " " + m_sSHOP_ID ;
			m_cb += "," + m_sTERM_ID ;
			m_cb += "," + clss.StrDateTime ( m_sEOD_DATE );
			m_cb += "," + m_sEOD_NO ;
			m_cb += ",5";
			// CODE_1 holds the hour here rather than a code. The hour-label pass later turns it
			// into the STR_A text.
			m_cb += ",Mid(Format(pos_datetime,'yyyy/MM/dd HH:mm:ss'),12,2)";
			m_cb += ",''";
			m_cb += ",''";
			m_cb += ",''";
			m_cb += ",''";
			// DATA_1 and DATA_2 both hold the net receipt count: +1 for each sale receipt and -1
			// for each return or register-minus receipt.
			m_cb +=  " ,sum(DUMMY_SURYO) ";
			m_cb +=  " ,sum(DUMMY_SURYO) ";
			// Header total less the receipt discount. Return and register-minus headers add in as
			// negatives, so a 5000 sale with a 500 discount and a 1200 return in the same hour
			// give 5000 - 500 - 1200 = 3300.
			m_cb += " ,sum(GOUKEI_KINGAKU_KOMI - NEWARIBIKI_GAKU)";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += "," + strSEISAN_FLG.ToString();
			m_cb += "," + strTENKEN_FLG.ToString();
			m_cb += "," + clss.StrDateTime ( System.DateTime.Now.ToString() );
			m_cb += "," + clss.StrDateTime ( System.DateTime.Now.ToString() );
			// Reads receipt headers, and no DELETE_FLG condition is applied, so only the KUBUN and
			// HIURIAGE_FLG filters decide which receipts count.
			m_cb += " From   temp_TRAN_POS_TTL" ;
			m_cb += " Where ";
			m_cb += "  	 (KUBUN = 1 or KUBUN = 2 or KUBUN = 3) ";
			m_cb += "  and HIURIAGE_FLG = 0";

			m_cb += " Group by ";

			m_cb += "  Mid(Format(pos_datetime,'yyyy/MM/dd HH:mm:ss'),12,2)";

			GetDB().SQL_Execute(m_cb);	


			/////////////////////////
			//担当者別　時間帯
			/////////////////////////
			SetInfoText (lblInfo2, "担当者別 - 時間帯 作成中");
			// EOD_DIV 16: staff × hour. EOD_DIV 6 below is rolled up from these rows, so this step
			// must come first.
			m_cb = "insert into temp_TRAN_SEISAN_Z (SHOP_ID,TERM_ID,EOD_DATE,EOD_NO,EOD_DIV,CODE_1,CODE_2,CODE_3,STR_A,STR_B,DATA_1,DATA_2,DATA_3,DATA_4,DATA_5,DATA_6,DATA_7,DATA_8,DATA_9,DATA_10,SEISAN_FLG,TENKEN_FLG,CREATE_DATE,UPDATE_DATE) ";
			
			m_cb += " select ";
			m_cb += " " + m_sSHOP_ID ;
			m_cb += "," + m_sTERM_ID ;
			m_cb += "," + clss.StrDateTime ( m_sEOD_DATE );
			m_cb += "," + m_sEOD_NO ;
			m_cb += ",16";
			// STAFF_CODE is the receipt's main staff member, copied from MAIN_STAFF_ID.
			m_cb += ",STAFF_CODE";
			m_cb += ",Mid(Format(pos_datetime,'yyyy/MM/dd HH:mm:ss'),12,2)";
			m_cb += ",''";
			m_cb += ",''";
			m_cb += ",''";

			m_cb +=  " ,sum(DUMMY_SURYO) ";
			m_cb +=  " ,sum(DUMMY_SURYO) ";

			// The same net amount as EOD_DIV 5, split by staff as well as by hour.
			m_cb += " ,sum(GOUKEI_KINGAKU_KOMI - NEWARIBIKI_GAKU)";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += "," + strSEISAN_FLG.ToString();
			m_cb += "," + strTENKEN_FLG.ToString();
			m_cb += "," + clss.StrDateTime ( System.DateTime.Now.ToString() );
			m_cb += "," + clss.StrDateTime ( System.DateTime.Now.ToString() );
			m_cb += " From   temp_TRAN_POS_TTL" ;
			m_cb += " Where ";
			m_cb += "  	 (KUBUN = 1 or KUBUN = 2 or KUBUN = 3) ";
			m_cb += "  and HIURIAGE_FLG = 0";

			m_cb += " Group by ";
			m_cb += "  STAFF_CODE";
			m_cb += ",Mid(Format(pos_datetime,'yyyy/MM/dd HH:mm:ss'),12,2)";

			GetDB().SQL_Execute(m_cb);	

			/////////////////////////
			//担当者別
			/////////////////////////
			SetInfoText(lblInfo2 , "担当者別 作成中");
			m_cb="";
			// EOD_DIV 6: staff totals over all hours.
			m_cb += "insert into temp_TRAN_SEISAN_Z (SHOP_ID,TERM_ID,EOD_DATE,EOD_NO,EOD_DIV,CODE_1,CODE_2,CODE_3,STR_A,STR_B,DATA_1,DATA_2,DATA_3,DATA_4,DATA_5,DATA_6,DATA_7,DATA_8,DATA_9,DATA_10,SEISAN_FLG,TENKEN_FLG,CREATE_DATE,UPDATE_DATE) ";
			m_cb +=  " select   ";
			m_cb +=  "   z.SHOP_ID  ";
			m_cb +=  "  ,z.TERM_ID  ";
			m_cb +=  "  ,z.EOD_DATE  ";
			m_cb +=  "  ,z.EOD_NO  ";
			m_cb +=  "  ,6  ";
			// CODE_1 keeps the staff code, and CODE_2 becomes '' so the hours merge into one row
			// per staff member.
			m_cb +=  "  ,z.CODE_1 ";
			m_cb +=  "  ,'' ";
			m_cb +=  "  ,'' ";
			m_cb +=  "  ,'' ";
			m_cb +=  "  ,'' ";
			m_cb +=  "  ,sum(DATA_1)  ";
			m_cb +=  "  ,sum(DATA_2)  ";
			m_cb +=  "  ,sum(DATA_3)  ";
			m_cb +=  "  ,sum(DATA_4)  ";
			m_cb +=  "  ,sum(DATA_5)  ";
			m_cb +=  "  ,sum(DATA_6)  ";
			m_cb +=  "  ,sum(DATA_7)  ";
			m_cb +=  "  ,sum(DATA_8)  ";
			m_cb +=  "  ,sum(DATA_9)  ";
			m_cb +=  "  ,sum(DATA_10)  ";
			m_cb +=  "  ,max(SEISAN_FLG)  ";
			m_cb +=  "  ,max(TENKEN_FLG) ";
			m_cb += "," + clss.StrDateTime ( System.DateTime.Now.ToString() );
			m_cb += "," + clss.StrDateTime ( System.DateTime.Now.ToString() );
			m_cb += " From  temp_TRAN_SEISAN_Z z ";
			m_cb += " Where EOD_DIV = 16";

			m_cb += " Group by   z.SHOP_ID ,z.TERM_ID ,z.EOD_DATE ,z.EOD_NO ,z.CODE_1";

			GetDB().SQL_Execute(m_cb);	



			/////////////
			//値引
			/////////////
			SetInfoText (lblInfo2, "値引・割引明細 作成中");
			// EOD_DIV 21: one row per discount line. CODE_1 is the till padded to 4 digits
			// followed by the receipt padded to 6; for till 2, receipt 35 it is "0002000035".
			m_cb = "insert into temp_TRAN_SEISAN_Z (SHOP_ID,TERM_ID,EOD_DATE,EOD_NO,EOD_DIV,CODE_1,CODE_2,CODE_3,STR_A,STR_B,DATA_1,DATA_2,DATA_3,DATA_4,DATA_5,DATA_6,DATA_7,DATA_8,DATA_9,DATA_10,SEISAN_FLG,TENKEN_FLG,CREATE_DATE,UPDATE_DATE) ";
			
			m_cb += " select ";
			m_cb += " " + m_sSHOP_ID ;
			m_cb += "," + m_sTERM_ID ;
			m_cb += "," + clss.StrDateTime ( m_sEOD_DATE );
			m_cb += "," + m_sEOD_NO ;
			m_cb += ",21";
			m_cb += ",Format(" + m_sTERM_ID + ",'0000') + Format(DEN_NO,'000000') ";
			// CODE_2 takes the discount code. It is the key the STR_B name loop below uses to look
			// up and place each name.
			m_cb += ",NEWARIBIKI_CODE";
			// CODE_3 takes the discount's line number, which Get_ITEM_NAME uses to find the item
			// the discount was applied to.
			m_cb += ",NEWARIBIKI_LINE_NO";
			m_cb += ",''";
			m_cb += ",''";
			// DATA_1 is the net count of discount lines in the group. DATA_2 stays 0, and DATA_3
			// carries the discount amount.
			m_cb += ",sum(DUMMY_SURYO)";		
			m_cb += ",0";
			m_cb += ",sum(NEWARIBIKI_GAKU)";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += "," + strSEISAN_FLG.ToString();
			m_cb += "," + strTENKEN_FLG.ToString();
			m_cb += "," + clss.StrDateTime ( System.DateTime.Now.ToString() );
			m_cb += "," + clss.StrDateTime ( System.DateTime.Now.ToString() );
			m_cb += " From temp_TRAN_POS_NEWARIBIKI ";
			m_cb += " Where (KUBUN = 1 or KUBUN = 2 or KUBUN = 3)";
			m_cb += "   and HIURIAGE_FLG = 0";
			m_cb += "   and DELETE_FLG = 0";
			m_cb += " Group by ";
			// Grouping on code, receipt and line number gives one row per discount line.
			m_cb += "   NEWARIBIKI_CODE,DEN_NO,NEWARIBIKI_LINE_NO " ;
			GetDB().SQL_Execute(m_cb);	

			// Discount names are filled in one row at a time after the insert, because the name
			// lookup is a separate query for each code.
			clsStr Gclss = new clsStr () ;
			int Gcnt = 0 ;
			// Row buffer for the discount rows. SQL_Select fills each row in the order of the
			// select, CODE_2 and then CODE_1.
			string[,] str_temp = new string [9999,9];

			m_cb = "Select CODE_2,CODE_1 from temp_TRAN_SEISAN_Z Where EOD_DIV = 21" ;
			// Gcnt is the number of staged discount rows, one for each discount line.
			Gcnt = GetDB().SQL_Select (m_cb , str_temp ) ;
			for ( i = 0 ; i < Gcnt ; i ++ )
			{
				m_cb = "";
				m_cb += " Update temp_TRAN_SEISAN_Z";
				// Every row gets its own master lookup and update. When two receipts use the same
				// code, the name is looked up and written for each of them.
				m_cb +=  " set STR_B = " + Gclss.StrChange ( Get_NEWARIBIKI_NAME ( str_temp[i,0]) );
				m_cb +=  " Where " ;
				m_cb +=  "     EOD_DIV = 21 " ;
				// CODE_1 and CODE_2 together select the rows of one receipt and one discount code,
				// so the name is written only to those rows.
				m_cb +=  " and CODE_1=" + Gclss.StrChange ( str_temp[i,1] ) ;
				m_cb +=  " and CODE_2=" + Gclss.StrChange ( str_temp[i,0] ) ;

				GetDB().SQL_Execute( m_cb );
			}

			clsStr Gclss2 = new clsStr () ;
			int Gcnt2 = 0 ;
			string[,] str_temp2 = new string [9999,9];
			

			// A second pass over the same discount rows, this time to fill the item name into
			// STR_A.
			m_cb = "Select CODE_3,CODE_1 from temp_TRAN_SEISAN_Z Where EOD_DIV = 21" ;
			Gcnt2 = GetDB().SQL_Select (m_cb , str_temp2 ) ;
			for ( i = 0 ; i < Gcnt2 ; i ++ )
			{
				m_cb = "";
				m_cb += " Update temp_TRAN_SEISAN_Z";
				// Substring(4) drops the 4-digit till prefix from CODE_1 to get back the receipt
				// number. CODE_3 is the discount line number, and Get_ITEM_NAME reads the line
				// after it.
				m_cb +=  " set STR_A = " + Gclss2.StrChange ( Get_ITEM_NAME ( str_temp2[i,1].Substring(4) ,  str_temp2[i,0]) );
				m_cb +=  " Where " ;
				m_cb +=  "     EOD_DIV = 21 " ;
				// Matching on the receipt key and the line number targets the one discount row
				// that this item name belongs to.
				m_cb +=  " and CODE_1=" + Gclss2.StrChange ( str_temp2[i,1] ) ;
				m_cb +=  " and CODE_3=" + Gclss2.StrChange ( str_temp2[i,0] ) ;

				GetDB().SQL_Execute( m_cb );
			}

			/////////////
			//返品
			/////////////
			SetInfoText (lblInfo2, "返品明細 作成中");
			// EOD_DIV 22: one row per return receipt (KUBUN 2), keyed by till+receipt, with time
			// and staff.
			m_cb = "insert into temp_TRAN_SEISAN_Z (SHOP_ID,TERM_ID,EOD_DATE,EOD_NO,EOD_DIV,CODE_1,CODE_2,CODE_3,STR_A,STR_B,DATA_1,DATA_2,DATA_3,DATA_4,DATA_5,DATA_6,DATA_7,DATA_8,DATA_9,DATA_10,SEISAN_FLG,TENKEN_FLG,CREATE_DATE,UPDATE_DATE) ";
			
			m_cb += " select ";
			m_cb += " " + m_sSHOP_ID ;
			m_cb += "," + m_sTERM_ID ;
			m_cb += "," + clss.StrDateTime ( m_sEOD_DATE );
			m_cb += "," + m_sEOD_NO ;
			m_cb += ",22";
			m_cb += ",Format(" + m_sTERM_ID + ",'0000') + Format(DEN_NO,'000000') ";
			// CODE_2 holds the receipt time. The value goes into a text column, since CODE_2 is
			// nvarchar(20).
			m_cb += ",POS_DATETIME";
			// CODE_3 holds the staff code. Set_Name_スタッフ名B later reads it to fill STR_B.
			m_cb += ",STAFF_CODE";
			m_cb += ",''";
			m_cb += ",''";
			m_cb +=  " ,sum(DUMMY_SURYO) ";
			m_cb +=  " ,sum(DUMMY_SURYO) ";
			// Return headers were negated, so DATA_1, DATA_2 and DATA_3 of these rows are
			// negative. For example, one return of 3000 shows -1, -1 and -3000.
			m_cb += " ,sum(GOUKEI_KINGAKU_KOMI - NEWARIBIKI_GAKU)";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += "," + strSEISAN_FLG.ToString();
			m_cb += "," + strTENKEN_FLG.ToString();
			m_cb += "," + clss.StrDateTime ( System.DateTime.Now.ToString() );
			m_cb += "," + clss.StrDateTime ( System.DateTime.Now.ToString() );
			m_cb += " From temp_TRAN_POS_TTL";
			m_cb += " Where DELETE_FLG = 0 and KUBUN = 2";
			m_cb += "   and HIURIAGE_FLG = 0";
			// Grouping by receipt, time and staff yields one row for each return receipt header.
			m_cb += " Group by DEN_NO, POS_DATETIME, STAFF_CODE";

			GetDB().SQL_Execute(m_cb);	


			/////////////
			//一括取消
			/////////////
			SetInfoText (lblInfo2, "一括取消明細 作成中");
			// EOD_DIV 23: whole-receipt cancels (DELETE_FLG = 1) of any sales kind. There is no
			// HIURIAGE_FLG filter here, unlike the return list.
			m_cb = "insert into temp_TRAN_SEISAN_Z (SHOP_ID,TERM_ID,EOD_DATE,EOD_NO,EOD_DIV,CODE_1,CODE_2,CODE_3,STR_A,STR_B,DATA_1,DATA_2,DATA_3,DATA_4,DATA_5,DATA_6,DATA_7,DATA_8,DATA_9,DATA_10,SEISAN_FLG,TENKEN_FLG,CREATE_DATE,UPDATE_DATE) ";
			

			m_cb += " select ";
			m_cb += " " + m_sSHOP_ID ;
			m_cb += "," + m_sTERM_ID ;
			m_cb += "," + clss.StrDateTime ( m_sEOD_DATE );
			m_cb += "," + m_sEOD_NO ;
			m_cb += " ,23	";
			// The same till-plus-receipt key as the return list, so the lists can be matched by
			// CODE_1.
			m_cb += ",Format(" + m_sTERM_ID + ",'0000') + Format(DEN_NO,'000000') ";
			m_cb += ",POS_DATETIME";
			m_cb += ",STAFF_CODE";
			m_cb += ",''";
			m_cb += ",''";
			m_cb +=  " ,sum(DUMMY_SURYO) ";
			m_cb +=  " ,sum(DUMMY_SURYO) ";
			m_cb += " ,sum(GOUKEI_KINGAKU_KOMI - NEWARIBIKI_GAKU)";

			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += "," + strSEISAN_FLG.ToString();
			m_cb += "," + strTENKEN_FLG.ToString();
			m_cb += "," + clss.StrDateTime ( System.DateTime.Now.ToString() );
			m_cb += "," + clss.StrDateTime ( System.DateTime.Now.ToString() );
			m_cb += " from temp_TRAN_POS_TTL";
			// Cancelled KUBUN 2 and 3 receipts were negated earlier, so their rows show negative
			// counts and amounts, while cancelled sales stay positive.
			m_cb += " Where DELETE_FLG = 1 and (KUBUN = 1 or KUBUN = 2 or KUBUN = 3)";
			m_cb += " group by DEN_NO, POS_DATETIME, STAFF_CODE";

			GetDB().SQL_Execute(m_cb);	


			/////////////
			//レジマイナス
			/////////////
			SetInfoText (lblInfo2, "レジマイナス明細 作成中");
			// EOD_DIV 24: register-minus receipts (KUBUN 3). They were negated above, so the
			// amounts come out negative.
			m_cb = "insert into temp_TRAN_SEISAN_Z (SHOP_ID,TERM_ID,EOD_DATE,EOD_NO,EOD_DIV,CODE_1,CODE_2,CODE_3,STR_A,STR_B,DATA_1,DATA_2,DATA_3,DATA_4,DATA_5,DATA_6,DATA_7,DATA_8,DATA_9,DATA_10,SEISAN_FLG,TENKEN_FLG,CREATE_DATE,UPDATE_DATE) ";
			
			m_cb += " select ";
			m_cb += " " + m_sSHOP_ID ;
			m_cb += " ," + m_sTERM_ID ;
			m_cb += " ," + clss.StrDateTime ( m_sEOD_DATE );
			m_cb += " ," + m_sEOD_NO ;
			m_cb += " ,24";
			m_cb += " ,Format(" + m_sTERM_ID + ",'0000') + Format(DEN_NO,'000000') ";
			m_cb += " ,POS_DATETIME";
			m_cb += " ,STAFF_CODE";
			m_cb += " ,''";
			m_cb += " ,''";
			m_cb +=  " ,sum(DUMMY_SURYO) ";
			m_cb +=  " ,sum(DUMMY_SURYO) ";
			m_cb += " ,sum(GOUKEI_KINGAKU_KOMI - NEWARIBIKI_GAKU)";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += "," + strSEISAN_FLG.ToString();
			m_cb += "," + strTENKEN_FLG.ToString();
			m_cb += "," + clss.StrDateTime ( System.DateTime.Now.ToString() );
			m_cb += "," + clss.StrDateTime ( System.DateTime.Now.ToString() );
			m_cb += " from temp_TRAN_POS_TTL";
			// Only register-minus receipts that were not cancelled are listed.
			m_cb += " Where DELETE_FLG = 0 and KUBUN = 3";
			m_cb += " group by DEN_NO, POS_DATETIME, STAFF_CODE";

			GetDB().SQL_Execute(m_cb);	


			/////////////
			//トレーニング
			/////////////
			SetInfoText (lblInfo2, "トレーニング明細 作成中");


			/////////////
			//領収書
			/////////////
			SetInfoText (lblInfo2, "領収書明細 作成中");

			// EOD_DIV 26: receipts of KUBUN 20 or 21, listed under the receipts heading. Those
			// kinds fall outside the sign flip, so their amounts stay as stored.
			m_cb = "insert into temp_TRAN_SEISAN_Z (SHOP_ID,TERM_ID,EOD_DATE,EOD_NO,EOD_DIV,CODE_1,CODE_2,CODE_3,STR_A,STR_B,DATA_1,DATA_2,DATA_3,DATA_4,DATA_5,DATA_6,DATA_7,DATA_8,DATA_9,DATA_10,SEISAN_FLG,TENKEN_FLG,CREATE_DATE,UPDATE_DATE) ";
			
			m_cb += " select ";
			m_cb += " " + m_sSHOP_ID ;
			m_cb += "," + m_sTERM_ID ;
			m_cb += "," + clss.StrDateTime ( m_sEOD_DATE );
			m_cb += "," + m_sEOD_NO ;
			m_cb += " ,26";
			m_cb += " ,Format(" + m_sTERM_ID + ",'0000') + Format(DEN_NO,'000000') ";
			m_cb += " ,POS_DATETIME";
			m_cb += " ,STAFF_CODE";
			m_cb += " ,''";
			m_cb += " ,''";
			m_cb +=  " ,sum(DUMMY_SURYO) ";
			m_cb +=  " ,sum(DUMMY_SURYO) ";
			m_cb += " ,sum(GOUKEI_KINGAKU_KOMI - NEWARIBIKI_GAKU)";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += "," + strSEISAN_FLG.ToString();
			m_cb += "," + strTENKEN_FLG.ToString();
			m_cb += "," + clss.StrDateTime ( System.DateTime.Now.ToString() );
			m_cb += "," + clss.StrDateTime ( System.DateTime.Now.ToString() );
			m_cb += " From temp_TRAN_POS_TTL";
			m_cb += " Where ";
			// Cancelled receipts of these kinds are left out. KUBUN 20 and 21 were never negated,
			// so DATA_1 counts +1 for each receipt.
			m_cb += "   DELETE_FLG = 0 and (KUBUN = 20 or KUBUN = 21)";
			m_cb += " Group by DEN_NO, POS_DATETIME, STAFF_CODE";

			GetDB().SQL_Execute(m_cb);	

			/////////////
			//部門
			/////////////
			SetInfoText (lblInfo2, "部門別 - 商品 作成中");
			// EOD_DIV 28: item × department totals. Set_Name_商品名 and Set_Name_部門B fill STR_A and
			// STR_B later.
			m_cb = "insert into temp_TRAN_SEISAN_Z (SHOP_ID,TERM_ID,EOD_DATE,EOD_NO,EOD_DIV,CODE_1,CODE_2,CODE_3,STR_A,STR_B,DATA_1,DATA_2,DATA_3,DATA_4,DATA_5,DATA_6,DATA_7,DATA_8,DATA_9,DATA_10,SEISAN_FLG,TENKEN_FLG,CREATE_DATE,UPDATE_DATE) ";
			
			m_cb += " select ";
			m_cb += " " + m_sSHOP_ID ;
			m_cb += "," + m_sTERM_ID ;
			m_cb += "," + clss.StrDateTime ( m_sEOD_DATE );
			m_cb += "," + m_sEOD_NO ;
			m_cb += " ,28";
			// CODE_1 is the item and CODE_2 the department stored on the sale line, so the same
			// item sold under two departments gives two rows.
			m_cb += " ,PLU_CODE";
			m_cb += " ,BUMON_CODE";
			m_cb += ",''";
			m_cb += ",''";
			m_cb += ",''";
			m_cb +=  " ,sum(DUMMY_SURYO) ";
			m_cb +=  " ,sum(DUMMY_SURYO) ";
			// DATA_3 is the line amount and DATA_4 the line discount, both already netted for
			// returns. DATA_5 to DATA_10 stay 0.
			m_cb += " ,sum(KINGAKU_KOMI)";
			m_cb += " ,sum(NEWARIBIKI_GAKU)";

			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += "," + strSEISAN_FLG.ToString();
			m_cb += "," + strTENKEN_FLG.ToString();
			m_cb += "," + clss.StrDateTime ( System.DateTime.Now.ToString() );
			m_cb += "," + clss.StrDateTime ( System.DateTime.Now.ToString() );
			m_cb += " from   temp_TRAN_POS_ITEM" ;
			m_cb += " Where LINE_DELETE_FLG = 0 and (KUBUN = 1 or KUBUN = 2 or KUBUN = 3) ";
			m_cb += " and HIURIAGE_FLG = 0";

			m_cb += " group by PLU_CODE,BUMON_CODE";

			GetDB().SQL_Execute(m_cb);	


			/////////////
			//会計レポート
			/////////////
			SetInfoText (lblInfo2, "会計レポート 作成中");

			// Everything from here to the name pass writes EOD_DIV 9 summary rows through Set会計Z.
			// tlButton_Tenken_3OnClick becomes CODE_1 and picks the report line. The argument
			// order sends dbl預り to DATA_1, dbl客数 to DATA_2 and dbl一括値引き計 to DATA_3.
			i = 0 ;
			j = 0 ;
			
			// Working totals for the summary section. Each block resets the values it uses, reads
			// row 0 of a single aggregate query and hands three values to Set会計Z.
			double dbl値引額 = 0  ;
			double dbl割引額 = 0  ;
			double dbl値引対象額 = 0 ;
			double dbl割引対象額 = 0 ;
			
			double dbl外税額 = 0 ;
			double dbl小計額 = 0 ;
			double dbl消費税額 = 0 ;
			double dblDUMMYS_SURYO = 0  ;

			double dbl売上 = 0 ;
			double dbl売上返品 = 0 ;
			
			double dbl一括値引き計 = 0;
			double dbl一括条件値引き計 = 0;
			double dbl売上点数 = 0;  

			double dbl釣銭 = 0 ;
			double dbl商品券釣銭 = 0 ;
			double dbl出金 = 0 ;
			double dbl入金 = 0 ;
			double dbl回収 = 0 ;
			// Whatever their names, most blocks load a count into dbl預り and an amount into dbl客数.
			// Read each block's assignments rather than the variable names.
			double dbl預り = 0 ;
			double dbl払出 = 0 ;
			double dbl現金売上 = 0 ;
			double dbl客数 = 0 ;
			double dbl来店客数 = 0 ;
			double dbl精算最終金額 = 0 ;
			double dbl取引中断 = 0 ;
			double dbl取引中断取消 = 0 ;
			double dbl現金過不足 = 0 ;

			//-------------------------------------------------
			i = 0 ;
			j = 0 ;
			dbl売上 = 0 ;
			dblDUMMYS_SURYO = 0 ;
			dbl預り = 0 ;

			m_cb = "" ;
			// Sold amount of the non-sales payments, and their net row count, in one row.
			m_cb += "select sum(KAIKEI_URIAGE)";
			m_cb += ",sum(DUMMY_SURYO)";
			m_cb += " from temp_TRAN_POS_KAIKEI ";
			// Code 180 sums only non-sales payments (HIURIAGE_FLG > 0). Every other total in this
			// section uses HIURIAGE_FLG = 0.
			m_cb += " Where  (KUBUN = 1 or KUBUN = 2 or KUBUN = 3) and HIURIAGE_FLG > 0 " ;

			// An aggregate query without GROUP BY returns exactly one row, so only row 0 is read.
			cnt = GetDB().SQL_Select ( m_cb  , strWK ) ;
				i = 0 ;
				j = 0 ;

				dbl売上    = Convert.ToDouble( clss.GetVal ( strWK [ i , j ] ) ) ;
				j = j + 1 ;

				dblDUMMYS_SURYO    = Convert.ToDouble( clss.GetVal ( strWK [ i , j ] ) ) ;
				j = j + 1 ;

				tlButton_Tenken_3OnClick = 180;
				int_buf = 0;
				// The amount goes to DATA_2 and the row count to DATA_1.
				dbl客数 = dbl売上;
				dbl預り = dblDUMMYS_SURYO;
				dbl一括値引き計 = 0;
				
				Set会計Z (  m_sSHOP_ID , m_sTERM_ID , m_sEOD_DATE , m_sEOD_NO , tlButton_Tenken_3OnClick , int_buf  , dbl預り , dbl客数 , dbl一括値引き計 ,"" ) ;
			
			//-------------------------------------------------


			//-------------------------------------------------
			i = 0 ;
			j = 0 ;
			dbl値引額 = 0 ;
			dblDUMMYS_SURYO = 0 ;
			dbl値引対象額 = 0 ;

			m_cb = "";
			// Fixed-amount discounts, netted for returns, together with their net line count.
			m_cb += "select sum(NEWARIBIKI_GAKU), sum(DUMMY_SURYO)";
			m_cb += " from   temp_TRAN_POS_NEWARIBIKI";
			// WARIBIKI_RITSU = 0 marks a fixed-amount discount (code 41). A rate above 0 marks a
			// percentage discount (code 61, below).
			m_cb += " Where  WARIBIKI_RITSU = 0 and (KUBUN = 1 or KUBUN = 2 or KUBUN = 3)";
			m_cb += " and    HIURIAGE_FLG = 0";

			cnt = GetDB().SQL_Select ( m_cb  , strWK ) ;
					i = 0 ;
					j = 0 ;
				
					dbl値引額 = Convert.ToDouble( clss.GetVal ( strWK [ i , j ] ) ) ;	
					j = j + 1 ;
				
					dblDUMMYS_SURYO = Convert.ToDouble( clss.GetVal ( strWK [ i , j ] ) ) ;
					j = j + 1 ;

						// Code 41 row: DATA_1 is the net discount line count, DATA_2 the
						// fixed-amount total and DATA_3 is 0.
						tlButton_Tenken_3OnClick = 41;
						int_buf = 0;
						dbl客数 = dbl値引額;
						dbl預り = dblDUMMYS_SURYO;
						dbl一括値引き計 = 0;
						
						Set会計Z (  m_sSHOP_ID , m_sTERM_ID , m_sEOD_DATE , m_sEOD_NO , tlButton_Tenken_3OnClick , int_buf  , dbl預り , dbl客数 , dbl一括値引き計 ,"" ) ;

			//-------------------------------------------------


			//-------------------------------------------------
			i = 0 ;
			j = 0 ;
			dbl割引額 = 0 ;
			dblDUMMYS_SURYO = 0 ;
			dbl割引対象額 = 0 ;

			m_cb = "";
			m_cb += "select sum(NEWARIBIKI_GAKU), sum(DUMMY_SURYO)";
			m_cb += " from   temp_TRAN_POS_NEWARIBIKI";
			m_cb += " Where  WARIBIKI_RITSU > 0 and (KUBUN = 1 or KUBUN = 2 or KUBUN = 3)";
			m_cb += " and    HIURIAGE_FLG = 0";

			cnt = GetDB().SQL_Select ( m_cb  , strWK ) ;
					i = 0 ;
					j = 0 ;
				
					dbl割引額 = Convert.ToDouble( clss.GetVal ( strWK [ i , j ] ) ) ;	
					j = j + 1 ;
				
					dblDUMMYS_SURYO = Convert.ToDouble( clss.GetVal ( strWK [ i , j ] ) ) ;
					j = j + 1 ;

						// Percentage discounts go to code 61, laid out the same way as code 41.
						tlButton_Tenken_3OnClick = 61;
						int_buf = 0;
						dbl客数 = dbl割引額;
						dbl預り = dblDUMMYS_SURYO;
						dbl一括値引き計 = 0;
						
						Set会計Z (  m_sSHOP_ID , m_sTERM_ID , m_sEOD_DATE , m_sEOD_NO , tlButton_Tenken_3OnClick , int_buf  , dbl預り , dbl客数 , dbl一括値引き計 ,"" ) ;


			//-------------------------------------------------
			dbl一括条件値引き計  = dbl値引額 + dbl割引額 + dbl値引対象額 + dbl割引対象額;

						// Code 3 is the sum of the two discount totals. The two target amounts are
						// still 0 at this point, so 1200 in fixed discounts plus 800 in percentage
						// discounts gives DATA_2 = 2000.
						tlButton_Tenken_3OnClick = 3;
						int_buf = 0;
						dbl客数 = dbl一括条件値引き計;
						dbl預り = 0;
						dbl一括値引き計 = 0;

						Set会計Z (  m_sSHOP_ID , m_sTERM_ID , m_sEOD_DATE , m_sEOD_NO , tlButton_Tenken_3OnClick , int_buf  , dbl預り , dbl客数 , dbl一括値引き計 ,"" ) ;


			//-------------------------------------------------
			i = 0 ;
			j = 0 ;
			dbl売上 = 0 ;
			dbl売上点数 = 0 ;
			dblDUMMYS_SURYO = 0 ;
			dbl外税額 = 0 ;
			dbl小計額 = 0 ;

			m_cb = "";
			// The second and third columns are the same sum(DUMMY_SURYO), which is the net receipt
			// count. They are passed as both DATA_1 and DATA_3.
			m_cb += "select sum(Goukei_Kingaku_Komi - NEWARIBIKI_GAKU), sum(DUMMY_SURYO) ,sum(DUMMY_SURYO)";
			m_cb += " from   temp_TRAN_POS_TTL";
			m_cb += " Where  (KUBUN = 1 or KUBUN = 2 or KUBUN = 3) ";
			m_cb += " and    HIURIAGE_FLG = 0";

			cnt = GetDB().SQL_Select ( m_cb  , strWK ) ;
					i = 0 ;
					j = 0 ;
				
					// Net sales: header totals less receipt discounts, read with no DELETE_FLG
					// condition.
					dbl売上 = Convert.ToDouble( clss.GetVal ( strWK [ i , j ] ) ) ;	
					j = j + 1 ;
				
					dbl売上点数 = Convert.ToDouble( clss.GetVal ( strWK [ i , j ] ) ) ;
					j = j + 1 ;
				
					dblDUMMYS_SURYO = Convert.ToDouble( clss.GetVal ( strWK [ i , j ] ) ) ;
					j = j + 1 ;

						tlButton_Tenken_3OnClick = 1;
						int_buf = 0;
						// DATA_1 and DATA_3 get the net receipt count and DATA_2 gets net sales.
						// For example, 40 receipts totalling 10000 give 40, 10000 and 40.
						dbl客数 = dbl売上;
						dbl預り = dblDUMMYS_SURYO;
						dbl一括値引き計 = dbl売上点数;
						
						Set会計Z (  m_sSHOP_ID , m_sTERM_ID , m_sEOD_DATE , m_sEOD_NO , tlButton_Tenken_3OnClick , int_buf  , dbl預り , dbl客数 , dbl一括値引き計 ,"" ) ;


						// Code 1110 repeats code 1 with the label "POS総売上" in STR_A.
						tlButton_Tenken_3OnClick = 1110;
						int_buf = 0;
						dbl客数 = dbl売上;
						dbl預り = dblDUMMYS_SURYO;
						dbl一括値引き計 = dbl売上点数;
						
						Set会計Z (  m_sSHOP_ID , m_sTERM_ID , m_sEOD_DATE , m_sEOD_NO , tlButton_Tenken_3OnClick , int_buf  , dbl預り , dbl客数 , dbl一括値引き計 ,"POS総売上" ) ;


			//-------------------------------------------------
			i = 0 ;
			j = 0 ;
			dbl売上点数 = 0 ;
			
			m_cb = "";
			m_cb += "select sum(DUMMY_SURYO)";
			m_cb += " from   temp_TRAN_POS_TTL";
			// Code 8 differs from code 1 by leaving out cancelled receipts (DELETE_FLG = 0).
			m_cb += " Where  DELETE_FLG = 0 and (KUBUN = 1 or KUBUN = 2 or KUBUN = 3) ";
			m_cb += " and    HIURIAGE_FLG = 0";

			cnt = GetDB().SQL_Select ( m_cb  , strWK ) ;
					i = 0 ;
					j = 0 ;
				
					// dbl売上点数 is overwritten here with the count that leaves out cancelled
					// receipts. The code 81 average further down divides by this count, not by the
					// code 1 count.
					dbl売上点数 = Convert.ToDouble( clss.GetVal ( strWK [ i , j ] ) ) ;	
					j = j + 1 ;

						tlButton_Tenken_3OnClick = 8;
						int_buf = 0;
						dbl客数 = dbl売上点数;
						dbl預り = 0;
						dbl一括値引き計 = 0;
						
						Set会計Z (  m_sSHOP_ID , m_sTERM_ID , m_sEOD_DATE , m_sEOD_NO , tlButton_Tenken_3OnClick , int_buf  , dbl預り , dbl客数 , dbl一括値引き計 ,"" ) ;


			//-------------------------------------------------
			i = 0 ;
			j = 0 ;
			dbl消費税額 = 0 ;
			
			m_cb = "";
			// Tax on receipts that are not cancelled, netted for returns.
			m_cb += "select sum(Goukei_Kingaku_Zei)";
			m_cb += " from   temp_TRAN_POS_TTL";
			m_cb += " Where  DELETE_FLG = 0 and (KUBUN = 1 or KUBUN = 2 or KUBUN = 3) ";
			m_cb += " and    HIURIAGE_FLG = 0";

			cnt = GetDB().SQL_Select ( m_cb  , strWK ) ;
					i = 0 ;
					j = 0 ;
				
					dbl消費税額 = Convert.ToDouble( clss.GetVal ( strWK [ i , j ] ) ) ;	
					j = j + 1 ;

						// Code 14 keeps the tax in DATA_2. The same value also feeds dbl売上返品 and
						// the code 4 subtotal further down.
						tlButton_Tenken_3OnClick = 14;
						int_buf = 0;
						dbl客数 = dbl消費税額;
						dbl預り = 0;
						dbl一括値引き計 = 0;
						
						Set会計Z (  m_sSHOP_ID , m_sTERM_ID , m_sEOD_DATE , m_sEOD_NO , tlButton_Tenken_3OnClick , int_buf  , dbl預り , dbl客数 , dbl一括値引き計 ,"" ) ;



			//------------------------------------------------------------------------
			dbl売上返品 = dbl売上 - dbl外税額 - dbl消費税額 ;

						// Code 2 writes dbl売上返品 to DATA_2. The same value is the numerator of the
						// code 81 average.
						tlButton_Tenken_3OnClick = 2;
						int_buf = 0;
						dbl客数 = dbl売上返品 ;
						dbl預り = 0;
						dbl一括値引き計 = 0;
						
						Set会計Z (  m_sSHOP_ID , m_sTERM_ID , m_sEOD_DATE , m_sEOD_NO , tlButton_Tenken_3OnClick , int_buf  , dbl預り , dbl客数 , dbl一括値引き計 ,"" ) ;


			//-------------------------------------------------
			i = 0 ;
			j = 0 ;
			dbl外税額 = 0 ;
			
			m_cb = "";
			// Tax-inclusive header total of receipts that are not cancelled, without the receipt
			// discounts taken off.
			m_cb += "select sum(Goukei_Kingaku_Komi)";
			m_cb += " from   temp_TRAN_POS_TTL";
			m_cb += " Where  DELETE_FLG = 0 and (KUBUN = 1 or KUBUN = 2 or KUBUN = 3) ";
			m_cb += " and    HIURIAGE_FLG = 0";

			cnt = GetDB().SQL_Select ( m_cb  , strWK ) ;
					i = 0 ;
					j = 0 ;
				
					dbl外税額 = Convert.ToDouble( clss.GetVal ( strWK [ i , j ] ) ) ;	
					j = j + 1 ;

						// Code 11 writes that total to DATA_2.
						tlButton_Tenken_3OnClick = 11;
						int_buf = 0;
						dbl客数 = dbl外税額;
						dbl預り = 0;
						dbl一括値引き計 = 0;
						
						Set会計Z (  m_sSHOP_ID , m_sTERM_ID , m_sEOD_DATE , m_sEOD_NO , tlButton_Tenken_3OnClick , int_buf  , dbl預り , dbl客数 , dbl一括値引き計 ,"" ) ;


			//-------------------------------------------------
			i = 0 ;
			j = 0 ;

			m_cb = "";
			// Code 100 reports voided lines: DATA_1 is the line count and DATA_2 their net amount.
			m_cb += " select count(*), sum(KINGAKU_KOMI - NEWARIBIKI_GAKU)";
			m_cb += " from   temp_TRAN_POS_ITEM";
			m_cb += " Where  LINE_DELETE_FLG = 1 ";
			m_cb += " and    HIURIAGE_FLG = 0";

			cnt = GetDB().SQL_Select ( m_cb  , strWK ) ;
					i = 0 ;
					j = 0 ;
				
					// count(*) counts every voided line as a positive 1, even for returns, while
					// the amount keeps the sign flip. With no discounts, two voided sale lines of
					// 500 and one voided return line of 300 give 3 and 700.
					dbl取引中断 = Convert.ToDouble( clss.GetVal ( strWK [ i , j ] ) ) ;	
					j = j + 1 ;
				
					dbl客数 = Convert.ToDouble( clss.GetVal ( strWK [ i , j ] ) ) ;	
					j = j + 1 ;
				
						tlButton_Tenken_3OnClick = 100;
						int_buf = 0;
						dbl預り = dbl取引中断;
						
						// DATA_3 receives dbl一括値引き計, which the code 11 block left at 0.
						Set会計Z (  m_sSHOP_ID , m_sTERM_ID , m_sEOD_DATE , m_sEOD_NO , tlButton_Tenken_3OnClick , int_buf  , dbl預り , dbl客数 , dbl一括値引き計 ,"" ) ;


			//-------------------------------------------------
			i = 0 ;
			j = 0 ;

			m_cb = "";
			// Code 101 reports cancelled receipts: DATA_1 is the count and DATA_2 the net amount.
			m_cb += " select count(*), sum(Goukei_Kingaku_Komi - NEWARIBIKI_GAKU)";
			m_cb += " from   temp_TRAN_POS_TTL";
			m_cb += " Where  DELETE_FLG = 1 ";
			m_cb += " and    HIURIAGE_FLG = 0";
			
			cnt = GetDB().SQL_Select ( m_cb  , strWK ) ;
					i = 0 ;
					j = 0 ;
				
					// As with code 100, count(*) counts each cancelled receipt once, whatever its
					// KUBUN.
					dbl取引中断取消 = Convert.ToDouble( clss.GetVal ( strWK [ i , j ] ) ) ;	
					j = j + 1 ;
				
					dbl客数 = Convert.ToDouble( clss.GetVal ( strWK [ i , j ] ) ) ;	
					j = j + 1 ;
				
						tlButton_Tenken_3OnClick = 101;
						int_buf = 0;
						// Code 101 row: DATA_1 is the cancelled receipt count, DATA_2 their net
						// amount and DATA_3 is 0.
						dbl預り = dbl取引中断取消;

						Set会計Z (  m_sSHOP_ID , m_sTERM_ID , m_sEOD_DATE , m_sEOD_NO , tlButton_Tenken_3OnClick , int_buf  , dbl預り , dbl客数 , dbl一括値引き計 ,"" ) ;


			//-------------------------------------------------
			i = 0 ;
			j = 0 ;
			dbl小計額 = 0 ;
			dbl一括値引き計 = 0;
			dbl預り = 0 ;

			m_cb = "";
			// Subtotal of receipts that are not cancelled, after receipt discounts.
			m_cb += "select sum(Goukei_Kingaku_Komi - NEWARIBIKI_GAKU)";
			m_cb += " from   temp_TRAN_POS_TTL";
			m_cb += " Where  DELETE_FLG = 0 and (KUBUN = 1 or KUBUN = 2 or KUBUN = 3) ";
			m_cb += " and    HIURIAGE_FLG = 0";

			cnt = GetDB().SQL_Select ( m_cb  , strWK ) ;
					i = 0 ;
					j = 0 ;
				
					dbl小計額 = Convert.ToDouble( clss.GetVal ( strWK [ i , j ] ) ) ;	
					j = j + 1 ;

						// Code 4 adds the discount total from code 3 and takes off the tax from
						// code 14. For example, 50000 + (2000 - 4000) = 48000.
						tlButton_Tenken_3OnClick = 4;
						int_buf = 0;
						// dbl一括条件値引き計 and dbl消費税額 come from the blocks above, so this block must
						// stay after them.
						dbl客数 = dbl小計額 + (dbl一括条件値引き計 - dbl消費税額);
						dbl預り = 0;
						dbl一括値引き計 = 0;

						Set会計Z (  m_sSHOP_ID , m_sTERM_ID , m_sEOD_DATE , m_sEOD_NO , tlButton_Tenken_3OnClick , int_buf  , dbl預り , dbl客数 , dbl一括値引き計 ,"" ) ;


			//-------------------------------------------------
			i = 0 ;
			j = 0 ;

			m_cb = "";
			// These rows were negated earlier, so "* -1" makes the register-minus total (code 102)
			// and, in the next block, the return total (code 104) print as positive.
			m_cb += " select count(*), sum(Goukei_Kingaku_Komi - NEWARIBIKI_GAKU) * -1";
			m_cb += " from   temp_TRAN_POS_TTL";
			m_cb += " Where  DELETE_FLG = 0 and KUBUN = 3";
			m_cb += " and    HIURIAGE_FLG = 0";

			cnt = GetDB().SQL_Select ( m_cb  , strWK ) ;
					i = 0 ;
					j = 0 ;
				
					// count(*) gives a positive receipt count, unlike sum(DUMMY_SURYO), which is
					// negative for these receipts. Three register-minus receipts of 1000 each give
					// 3 and 3000.
					dbl来店客数 = Convert.ToDouble( clss.GetVal ( strWK [ i , j ] ) ) ;	
					j = j + 1 ;

					dbl客数 = Convert.ToDouble( clss.GetVal ( strWK [ i , j ] ) ) ;	
					j = j + 1 ;

						tlButton_Tenken_3OnClick = 102;
						int_buf = 0;
						dbl預り = dbl来店客数;
						
						Set会計Z (  m_sSHOP_ID , m_sTERM_ID , m_sEOD_DATE , m_sEOD_NO , tlButton_Tenken_3OnClick , int_buf  , dbl預り , dbl客数 , dbl一括値引き計 ,"" ) ;


			//-------------------------------------------------
			i = 0 ;
			j = 0 ;

			m_cb = "";
			m_cb += " select count(*), sum(Goukei_Kingaku_Komi - NEWARIBIKI_GAKU) * -1";
			m_cb += " from   temp_TRAN_POS_TTL";
			m_cb += " Where  DELETE_FLG = 0 and KUBUN = 2";
			m_cb += " and    HIURIAGE_FLG = 0";

			cnt = GetDB().SQL_Select ( m_cb  , strWK ) ;
					i = 0 ;
					j = 0 ;
				
					// Returns use the same layout. Two return receipts of 1500 and 500 give DATA_1
					// = 2 and DATA_2 = 2000.
					dbl来店客数 = Convert.ToDouble( clss.GetVal ( strWK [ i , j ] ) ) ;	
					j = j + 1 ;

					dbl客数 = Convert.ToDouble( clss.GetVal ( strWK [ i , j ] ) ) ;	
					j = j + 1 ;

						tlButton_Tenken_3OnClick = 104;
						int_buf = 0;
						dbl預り = dbl来店客数;
						
						Set会計Z (  m_sSHOP_ID , m_sTERM_ID , m_sEOD_DATE , m_sEOD_NO , tlButton_Tenken_3OnClick , int_buf  , dbl預り , dbl客数 , dbl一括値引き計 ,"" ) ;

			//-------------------------------------------------
			i = 0 ;
			j = 0 ;

			m_cb = "";
			m_cb += " select count(*), sum(Goukei_Kingaku_Komi - NEWARIBIKI_GAKU)";
			m_cb += " from   temp_TRAN_POS_TTL";
			// KUBUN 25 (payouts, code 120) is outside the sign flip and has no HIURIAGE_FLG
			// filter.
			m_cb += " Where  DELETE_FLG = 0 and KUBUN = 25";

			cnt = GetDB().SQL_Select ( m_cb  , strWK ) ;
					i = 0 ;
					j = 0 ;
				
					// KUBUN 25 rows were not negated, so their total goes out with its stored
					// sign.
					dbl払出 = Convert.ToDouble( clss.GetVal ( strWK [ i , j ] ) ) ;	
					j = j + 1 ;

					dbl客数 = Convert.ToDouble( clss.GetVal ( strWK [ i , j ] ) ) ;	
					j = j + 1 ;

						tlButton_Tenken_3OnClick = 120;
						int_buf = 0;
						dbl預り = dbl払出;
						
						Set会計Z (  m_sSHOP_ID , m_sTERM_ID , m_sEOD_DATE , m_sEOD_NO , tlButton_Tenken_3OnClick , int_buf  , dbl預り , dbl客数 , dbl一括値引き計 ,"" ) ;


			//-------------------------------------------------
			i = 0 ;
			j = 0 ;

						// Code 81 fills only DATA_2. DATA_1 and DATA_3 stay 0.
						tlButton_Tenken_3OnClick = 81;
						int_buf = 0;
						dbl預り = 0;
						dbl客数 = 0;
						dbl一括値引き計 = 0;

						// Average per receipt (code 81), set only when both values are positive,
						// which also avoids dividing by zero. For example, 10000 / 40 = 250.
						if ( dbl売上点数 > 0 && dbl売上返品 > 0 )
						{
							// dbl売上点数 holds the code 8 count here, the last value assigned to it.
							dbl客数 = dbl売上返品 / dbl売上点数;
						}

						Set会計Z (  m_sSHOP_ID , m_sTERM_ID , m_sEOD_DATE , m_sEOD_NO , tlButton_Tenken_3OnClick , int_buf  , dbl預り , dbl客数 , dbl一括値引き計 ,"" ) ;

			//-------------------------------------------------
			i = 0 ;
			j = 0 ;
			// Each remaining block clears its three slots first, so values from earlier blocks do
			// not leak into DATA_1 to DATA_3.
			dbl客数 = 0 ;
			dbl預り = 0 ;
			dbl一括値引き計 = 0;

			m_cb = "";
			m_cb += " Select ";
			m_cb += "    sum(DUMMY_SURYO) ";
			m_cb += "   ,sum(KAIKEI_URIAGE)";
			m_cb += " From   temp_TRAN_POS_KAIKEI ";
			m_cb += " Where  DELETE_FLG = 0 and (KUBUN = 1 or KUBUN = 2 or KUBUN = 3)";
			// KAIKEI_TYPE 40–41 is credit sales. Code 86 is the amount as sold, read from
			// temp_TRAN_POS_KAIKEI.
			m_cb += "  and   (KAIKEI_TYPE between 40 and 41) ";
			m_cb += "  and   HIURIAGE_FLG = 0 ";

			cnt = GetDB().SQL_Select ( m_cb  , strWK ) ;
					i = 0 ;
					j = 0 ;
				
					// Code 86 row: DATA_1 is the net credit line count and DATA_2 the credit
					// amount as sold.
					dbl預り = Convert.ToDouble( clss.GetVal ( strWK [ i , j ] ) ) ;	
					j = j + 1 ;
				
					dbl客数 = Convert.ToDouble( clss.GetVal ( strWK [ i , j ] ) ) ;
					j = j + 1 ;

						tlButton_Tenken_3OnClick = 86;
						int_buf = 0;
						
						Set会計Z (  m_sSHOP_ID , m_sTERM_ID , m_sEOD_DATE , m_sEOD_NO , tlButton_Tenken_3OnClick , int_buf  , dbl預り , dbl客数 , dbl一括値引き計 ,"" ) ;

			//-------------------------------------------------
			i = 0 ;
			j = 0 ;
			dbl客数 = 0 ;
			dbl預り = 0 ;
			dbl一括値引き計 = 0;

			m_cb = "";
			m_cb += " Select ";
			m_cb += "    sum(DUMMY_SURYO) ";
			// Code 87 puts dbl売上 into the SQL text and subtracts (tendered - sold) over the
			// rate-scaled rows in temp_TRAN_POS_KAIKEI2.
			m_cb += "   ,(" + dbl売上.ToString() + " - (sum(KAIKEI_AZUKARI) - sum(KAIKEI_URIAGE))) ";
			m_cb += " From   temp_TRAN_POS_KAIKEI2 ";
			m_cb += " Where  DELETE_FLG = 0 and (KUBUN = 1 or KUBUN = 2 or KUBUN = 3)";
			m_cb += "  and   (KAIKEI_TYPE between 40 and 41) ";
			m_cb += "  and   HIURIAGE_FLG = 0 ";

			cnt = GetDB().SQL_Select ( m_cb  , strWK ) ;
					i = 0 ;
					j = 0 ;
				
					// The subtraction runs in SQL, with dbl売上, the code 1 net sales, written into
					// the query as text. For example, 10000 - (9000 - 7200) = 8200.
					dbl預り = Convert.ToDouble( clss.GetVal ( strWK [ i , j ] ) ) ;	
					j = j + 1 ;
				
					dbl客数 = Convert.ToDouble( clss.GetVal ( strWK [ i , j ] ) ) ;
					j = j + 1 ;

						tlButton_Tenken_3OnClick = 87;
						int_buf = 0;
						
						Set会計Z (  m_sSHOP_ID , m_sTERM_ID , m_sEOD_DATE , m_sEOD_NO , tlButton_Tenken_3OnClick , int_buf  , dbl預り , dbl客数 , dbl一括値引き計 ,"" ) ;

			//-------------------------------------------------
			i = 0 ;
			j = 0 ;
			dbl客数 = 0 ;
			dbl預り = 0 ;
			dbl一括値引き計 = 0;

			m_cb = "";
			m_cb += " Select ";
			m_cb += "    sum(DUMMY_SURYO) ";
			// Code 88 is the gap between the amount tendered and the rate-scaled amount sold on
			// credit. For example, 9000 - 7200 = 1800; code 87 takes the same gap off net sales.
			m_cb += "   ,(sum(KAIKEI_AZUKARI) - sum(KAIKEI_URIAGE)) ";
			m_cb += " From   temp_TRAN_POS_KAIKEI2 ";
			m_cb += " Where  DELETE_FLG = 0 and (KUBUN = 1 or KUBUN = 2 or KUBUN = 3)";
			m_cb += "  and   (KAIKEI_TYPE between 40 and 41) ";
			m_cb += "  and   HIURIAGE_FLG = 0 ";

			cnt = GetDB().SQL_Select ( m_cb  , strWK ) ;
					i = 0 ;
					j = 0 ;
				
					dbl預り = Convert.ToDouble( clss.GetVal ( strWK [ i , j ] ) ) ;	
					j = j + 1 ;
				
					dbl客数 = Convert.ToDouble( clss.GetVal ( strWK [ i , j ] ) ) ;
					j = j + 1 ;

						tlButton_Tenken_3OnClick = 88;
						int_buf = 0;
						
						Set会計Z (  m_sSHOP_ID , m_sTERM_ID , m_sEOD_DATE , m_sEOD_NO , tlButton_Tenken_3OnClick , int_buf  , dbl預り , dbl客数 , dbl一括値引き計 ,"" ) ;

			//-------------------------------------------------
			i = 0 ;
			j = 0 ;
			dbl客数 = 0 ;
			dbl預り = 0 ;
			dbl一括値引き計 = 0;

			m_cb = "";
			m_cb += " select ";
			m_cb += "   sum(DUMMY_SURYO)   ";
			m_cb += "  ,sum(KAIKEI_URIAGE) ";
			m_cb += " from   temp_TRAN_POS_KAIKEI";
			m_cb += " Where  DELETE_FLG = 0 and (KUBUN = 1 or KUBUN = 2 or KUBUN = 3)";
			// KAIKEI_TYPE 80–81 is used for code 89 and for the EOD_DIV 9 / 890 card list.
			m_cb += "  and   (KAIKEI_TYPE between 80 and 81) ";

			// No HIURIAGE_FLG condition here, unlike codes 86 to 88.
			cnt = GetDB().SQL_Select ( m_cb  , strWK ) ;
					i = 0 ;
					j = 0 ;
				
					dbl預り = Convert.ToDouble( clss.GetVal ( strWK [ i , j ] ) ) ;	
					j = j + 1 ;
				
					dbl客数 = Convert.ToDouble( clss.GetVal ( strWK [ i , j ] ) ) ;
					j = j + 1 ;

						tlButton_Tenken_3OnClick = 89;
						int_buf = 0;
						
						// Code 89 row: DATA_1 is the net line count for KAIKEI_TYPE 80–81 and
						// DATA_2 the amount as sold.
						Set会計Z (  m_sSHOP_ID , m_sTERM_ID , m_sEOD_DATE , m_sEOD_NO , tlButton_Tenken_3OnClick , int_buf  , dbl預り , dbl客数 , dbl一括値引き計 ,"" ) ;



			SetInfoText (lblInfo2, "名称設定中");
			
			// Names are written after all EOD_DIV 3, 4, 6, 13, 14, 16 and 28 rows exist. Rows
			// added later get no name from this pass.
			Set_Name_部門("3");		
			// All hour rows of one department get the same name, because the update matches CODE_1
			// across every hour.
			Set_Name_部門("13");
			
			// Item names for the item totals and for the item × hour rows.
			Set_Name_商品名("4");
			Set_Name_商品名("14");
			// Nothing in this method inserts EOD_DIV 37 rows, so this call finds no rows and
			// returns.
			Set_Name_商品名("37");
			
			// Staff names for the staff totals and for the staff × hour rows.
			Set_Name_スタッフ名("6");
			Set_Name_スタッフ名("16");

			m_cb ="";
			m_cb += " Update temp_TRAN_SEISAN_Z";
			// Hour label for EOD_DIV 5. CODE_1 "14" becomes "14 時 ～ ".
			m_cb += " set STR_A = CODE_1 + ' 時 ～ '";
			m_cb += " Where EOD_DIV = 5";

			GetDB().SQL_Execute( m_cb );

			m_cb ="";
			m_cb += " Update temp_TRAN_SEISAN_Z";
			m_cb += " set STR_B = CODE_2 + ' 時 ～ '";
			// These divisions keep the hour in CODE_2, so the hour label goes into STR_B, next to
			// the name in STR_A.
			m_cb += " Where EOD_DIV = 11 or EOD_DIV = 12 or EOD_DIV = 13 or EOD_DIV = 14 or EOD_DIV = 15 or EOD_DIV = 16 or EOD_DIV = 17 or EOD_DIV = 92 or EOD_DIV = 82 or EOD_DIV = 38";

			GetDB().SQL_Execute( m_cb );


			//スタッフ
			Set_Name_スタッフ名B( "22" );
			// Staff names on the cancel, register-minus and receipt lists come from CODE_3, the
			// same as on the return list.
			Set_Name_スタッフ名B( "23" );
			Set_Name_スタッフ名B( "24" );
			Set_Name_スタッフ名B( "25" );
			Set_Name_スタッフ名B( "26" );

			//商品
			Set_Name_商品名( "28" );
			Set_Name_商品名( "30" );

			//部門
			Set_Name_部門B( "28" );
			

			/////////////
			//値引・割引明細
			/////////////
			SetInfoText ( lblInfo2 , "値引・割引明細　設定中" ) ;

			// Detail lists share EOD_DIV 9 with the summary lines and are told apart by CODE_1:
			// 810 discounts, 820 card brands, 850 coupons, 860 and 861 credit customers, 890
			// cards, 897 goods and services, 898 vouchers.
			int_Kubun = 810;
			m_cb = "";
			m_cb += " insert into temp_TRAN_SEISAN_Z (SHOP_ID,TERM_ID,EOD_DATE,EOD_NO,EOD_DIV,CODE_1,CODE_2,CODE_3,STR_A,STR_B,DATA_1,DATA_2,DATA_3,DATA_4,DATA_5,DATA_6,DATA_7,DATA_8,DATA_9,DATA_10,SEISAN_FLG,TENKEN_FLG,CREATE_DATE,UPDATE_DATE) ";

			m_cb += " select ";
			m_cb += " " + m_sSHOP_ID ;
			m_cb += "," + m_sTERM_ID ;
			m_cb += "," + clss.StrDateTime ( m_sEOD_DATE );
			m_cb += "," + m_sEOD_NO ;
			m_cb += ",9";
			m_cb += "," + int_Kubun.ToString();
			// CODE_2 holds the discount code, which is the key Set_Name_値引割引 names the rows by.
			m_cb += ",NEWARIBIKI_CODE";
			m_cb += ",''";
			m_cb += ",''";
			m_cb += ",''";
			m_cb +=  " ,sum(DUMMY_SURYO) ";
			// Grouped on the discount code alone, so each code gets one line, with the net count
			// in DATA_1 and the net amount in DATA_2.
			m_cb += ",sum(NEWARIBIKI_GAKU)";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += "," + strSEISAN_FLG.ToString();
			m_cb += "," + strTENKEN_FLG.ToString();
			m_cb += "," + clss.StrDateTime ( System.DateTime.Now.ToString() );
			m_cb += "," + clss.StrDateTime ( System.DateTime.Now.ToString() );
			m_cb += " from   temp_TRAN_POS_NEWARIBIKI " ;
			// Unlike the discount totals 41 and 61, this list has no HIURIAGE_FLG condition, so
			// discounts on non-sales receipts are included.
			m_cb += " Where  DELETE_FLG = 0 and (KUBUN = 1 or KUBUN = 2 or KUBUN = 3)";
			// Code 0 means "no discount" and is left out of the discount list.
			m_cb += " and NEWARIBIKI_CODE <> 0";
			m_cb += " group by NEWARIBIKI_CODE";

			GetDB().SQL_Execute( m_cb );

			// The names are applied right after the insert and touch only EOD_DIV 9 rows whose
			// CODE_1 is 810.
			Set_Name_値引割引("9" , int_Kubun.ToString() );

			/////////////
			//クレジット明細
			/////////////
			SetInfoText ( lblInfo2 , "クレジット明細　設定中" ) ;

			int_Kubun = 820;
			m_cb = "";
			m_cb += "insert into temp_TRAN_SEISAN_Z (SHOP_ID,TERM_ID,EOD_DATE,EOD_NO,EOD_DIV,CODE_1,CODE_2,CODE_3,STR_A,STR_B,DATA_1,DATA_2,DATA_3,DATA_4,DATA_5,DATA_6,DATA_7,DATA_8,DATA_9,DATA_10,SEISAN_FLG,TENKEN_FLG,CREATE_DATE,UPDATE_DATE) ";

			m_cb += " select  ";
			m_cb += " " + m_sSHOP_ID ;
			m_cb += "," + m_sTERM_ID ;
			m_cb += "," + clss.StrDateTime ( m_sEOD_DATE );
			m_cb += "," + m_sEOD_NO ;
			m_cb += ",9";
			m_cb += "," + int_Kubun.ToString();
			// CODE_2 is the tender ID, which Set_Name_会計方法 looks up in the tender master.
			m_cb += ",KAIKEI_ID";
			m_cb += ",''";
			m_cb += ",''";
			m_cb += ",''";
			m_cb +=  " ,sum(DUMMY_SURYO) ";
			m_cb += ",sum(KAIKEI_URIAGE)";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += "," + strSEISAN_FLG.ToString();
			m_cb += "," + strTENKEN_FLG.ToString();
			m_cb += "," + clss.StrDateTime ( System.DateTime.Now.ToString() );
			m_cb += "," + clss.StrDateTime ( System.DateTime.Now.ToString() );
			m_cb += " From   temp_TRAN_POS_KAIKEI" ;
			m_cb += " Where  DELETE_FLG = 0 and (KUBUN = 1 or KUBUN = 2 or KUBUN = 3)";
			m_cb += "  and   CARD_GAISYA_CODE <> '0'";
			// Card-company payments are KAIKEI_TYPE 20–31 with a company code other than '0'.
			m_cb += "  and   (KAIKEI_TYPE between 20 and 31) ";
			m_cb += " Group by " ;
			m_cb += "  KAIKEI_ID " ;

			GetDB().SQL_Execute( m_cb );

			// Labels come from the tender master and are converted to half-width characters.
			Set_Name_会計方法("9" , int_Kubun.ToString() );

			/////////////
			//クーポン・利用券等 明細
			/////////////
			SetInfoText ( lblInfo2 , "クーポン・利用券等 明細　設定中" ) ;

			int_Kubun = 850;
			m_cb = "";
			m_cb += "insert into temp_TRAN_SEISAN_Z (SHOP_ID,TERM_ID,EOD_DATE,EOD_NO,EOD_DIV,CODE_1,CODE_2,CODE_3,STR_A,STR_B,DATA_1,DATA_2,DATA_3,DATA_4,DATA_5,DATA_6,DATA_7,DATA_8,DATA_9,DATA_10,SEISAN_FLG,TENKEN_FLG,CREATE_DATE,UPDATE_DATE) ";

			m_cb += " select ";
			m_cb += " " + m_sSHOP_ID ;
			m_cb += "," + m_sTERM_ID ;
			m_cb += "," + clss.StrDateTime ( m_sEOD_DATE );
			m_cb += "," + m_sEOD_NO ;
			m_cb += ",9";
			m_cb += "," + int_Kubun.ToString();
			// The coupon code fills both CODE_2 and STR_A, so the coupon list shows the code as
			// its label, and no name pass follows.
			m_cb += ",temp_TRAN_POS_KAIKEI.COUPON_CODE";
			m_cb += ",''";
			m_cb += ",temp_TRAN_POS_KAIKEI.COUPON_CODE";
			m_cb += ",''";
			m_cb +=  ",sum(DUMMY_SURYO) ";
			// DATA_2 is the amount tendered in coupons, not the amount sold.
			m_cb += ",sum(KAIKEI_AZUKARI) ";
			m_cb += ",0";			
			m_cb += ",0";			
			m_cb += ",0";			
			m_cb += ",0";			
			m_cb += ",0";			
			m_cb += ",0";			
			m_cb += ",0";			
			m_cb += ",0";			
			m_cb += "," + strSEISAN_FLG.ToString();
			m_cb += "," + strTENKEN_FLG.ToString();
			m_cb += "," + clss.StrDateTime ( System.DateTime.Now.ToString() );
			m_cb += "," + clss.StrDateTime ( System.DateTime.Now.ToString() );
			m_cb += " from   temp_TRAN_POS_KAIKEI" ;
			m_cb += " Where  DELETE_FLG = 0 and (KUBUN = 1 or KUBUN = 2 or KUBUN = 3)";
			m_cb += " and    temp_TRAN_POS_KAIKEI.COUPON_CODE <> ''";
			m_cb += " and    temp_TRAN_POS_KAIKEI.KAIKEI_TYPE = 51";
			m_cb += " group by temp_TRAN_POS_KAIKEI.COUPON_CODE";

			GetDB().SQL_Execute( m_cb );

			/////////////
			//売掛明細
			/////////////
			SetInfoText ( lblInfo2 , "売掛明細　設定中" ) ;

			int_Kubun = 860;
			m_cb = "";
			m_cb += "insert into temp_TRAN_SEISAN_Z (SHOP_ID,TERM_ID,EOD_DATE,EOD_NO,EOD_DIV,CODE_1,CODE_2,CODE_3,STR_A,STR_B,DATA_1,DATA_2,DATA_3,DATA_4,DATA_5,DATA_6,DATA_7,DATA_8,DATA_9,DATA_10,SEISAN_FLG,TENKEN_FLG,CREATE_DATE,UPDATE_DATE) ";

			m_cb += " select  ";
			m_cb += " " + m_sSHOP_ID ;
			m_cb += "," + m_sTERM_ID ;
			m_cb += "," + clss.StrDateTime ( m_sEOD_DATE );
			m_cb += "," + m_sEOD_NO ;
			m_cb += ",9";
			m_cb += "," + int_Kubun.ToString();
			// CODE_2 holds the customer code that Set_Name_得意先 turns into a name.
			m_cb += ",TOKUISAKI_CODE";
			m_cb += ",''";
			m_cb += ",''";
			m_cb += ",''";
			m_cb +=  " ,sum(DUMMY_SURYO) ";
			// DATA_2 is the credit amount as sold.
			m_cb += ",sum(KAIKEI_URIAGE)";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += "," + strSEISAN_FLG.ToString();
			m_cb += "," + strTENKEN_FLG.ToString();
			m_cb += "," + clss.StrDateTime ( System.DateTime.Now.ToString() );
			m_cb += "," + clss.StrDateTime ( System.DateTime.Now.ToString() );
			m_cb += " from   temp_TRAN_POS_KAIKEI" ;
			m_cb += " Where  DELETE_FLG = 0 and (KUBUN = 1 or KUBUN = 2 or KUBUN = 3)";
			m_cb += "  and   (KAIKEI_TYPE between 40 and 41) ";
			m_cb += "  and   HIURIAGE_FLG = 0 ";
			m_cb += " group by TOKUISAKI_CODE";

			GetDB().SQL_Execute( m_cb );

			Set_Name_得意先("9" , int_Kubun.ToString() );

			/////////////
			//売掛明細（料率計算）
			/////////////
			SetInfoText ( lblInfo2 , "売掛明細（料率計算）設定中" ) ;

			// Code 861 is the same customer list as 860 but reads the rate-scaled amounts from
			// temp_TRAN_POS_KAIKEI2.
			int_Kubun = 861;

			m_cb = "";
			m_cb += "insert into temp_TRAN_SEISAN_Z (SHOP_ID,TERM_ID,EOD_DATE,EOD_NO,EOD_DIV,CODE_1,CODE_2,CODE_3,STR_A,STR_B,DATA_1,DATA_2,DATA_3,DATA_4,DATA_5,DATA_6,DATA_7,DATA_8,DATA_9,DATA_10,SEISAN_FLG,TENKEN_FLG,CREATE_DATE,UPDATE_DATE) ";

			m_cb += " select  ";
			m_cb += " " + m_sSHOP_ID ;
			m_cb += "," + m_sTERM_ID ;
			m_cb += "," + clss.StrDateTime ( m_sEOD_DATE );
			m_cb += "," + m_sEOD_NO ;
			m_cb += ",9";
			m_cb += "," + int_Kubun.ToString();
			m_cb += ",TOKUISAKI_CODE";
			m_cb += ",''";
			m_cb += ",''";
			m_cb += ",''";
			m_cb +=  " ,sum(DUMMY_SURYO) ";
			// KAIKEI_URIAGE here is the rate-scaled amount written by Set_計算_得意先_掛率_Proc. For
			// example, a 5000 sale at rate 90 shows 4500.
			m_cb += ",sum(KAIKEI_URIAGE)";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += "," + strSEISAN_FLG.ToString();
			m_cb += "," + strTENKEN_FLG.ToString();
			m_cb += "," + clss.StrDateTime ( System.DateTime.Now.ToString() );
			m_cb += "," + clss.StrDateTime ( System.DateTime.Now.ToString() );
			m_cb += " from   temp_TRAN_POS_KAIKEI2 " ;
			m_cb += " Where  DELETE_FLG = 0 and (KUBUN = 1 or KUBUN = 2 or KUBUN = 3)";
			m_cb += "  and   (KAIKEI_TYPE between 40 and 41) ";
			m_cb += "  and   HIURIAGE_FLG = 0 ";
			m_cb += " group by TOKUISAKI_CODE";

			GetDB().SQL_Execute( m_cb );

			// Both credit lists share EOD_DIV 9, and their CODE_1 values, 860 and 861, keep their
			// rows and names apart.
			Set_Name_得意先("9" , int_Kubun.ToString() );


			/////////////
			//Ｐカード利用明細
			/////////////
			SetInfoText ( lblInfo2 , "Ｐカード利用明細　設定中" ) ;

			int_Kubun = 890;

			m_cb = "";
			m_cb += "insert into temp_TRAN_SEISAN_Z (SHOP_ID,TERM_ID,EOD_DATE,EOD_NO,EOD_DIV,CODE_1,CODE_2,CODE_3,STR_A,STR_B,DATA_1,DATA_2,DATA_3,DATA_4,DATA_5,DATA_6,DATA_7,DATA_8,DATA_9,DATA_10,SEISAN_FLG,TENKEN_FLG,CREATE_DATE,UPDATE_DATE) ";

			m_cb += " select  ";
			m_cb += " " + m_sSHOP_ID ;
			m_cb += "," + m_sTERM_ID ;
			m_cb += "," + clss.StrDateTime ( m_sEOD_DATE );
			m_cb += "," + m_sEOD_NO ;
			m_cb += ",9";
			m_cb += "," + int_Kubun.ToString();
			// CODE_2 is the card number. Set_Name_Pカード番号 copies it into STR_A as the label.
			m_cb += ",CARD_NUMBER";
			m_cb += ",''";
			m_cb += ",''";
			m_cb += ",''";
			m_cb +=  ",sum(DUMMY_SURYO) ";
			m_cb += ",sum(KAIKEI_URIAGE)";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += "," + strSEISAN_FLG.ToString();
			m_cb += "," + strTENKEN_FLG.ToString();
			m_cb += "," + clss.StrDateTime ( System.DateTime.Now.ToString() );
			m_cb += "," + clss.StrDateTime ( System.DateTime.Now.ToString() );
			m_cb += " from   temp_TRAN_POS_KAIKEI " ;
			m_cb += " Where  DELETE_FLG = 0 and (KUBUN = 1 or KUBUN = 2 or KUBUN = 3)";
			// No HIURIAGE_FLG condition, the same as code 89.
			m_cb += "  and   (KAIKEI_TYPE between 80 and 81) ";
			m_cb += " group by CARD_NUMBER ";

			GetDB().SQL_Execute( m_cb );

			Set_Name_Pカード番号("9" , int_Kubun.ToString() );

			/////////////
			//物販 + サービス別
			/////////////
			SetInfoText ( lblInfo2 , "物販 + サービス別　設定中" ) ;

			int_Kubun = 897;
			m_cb = "";
			m_cb += "insert into temp_TRAN_SEISAN_Z (SHOP_ID,TERM_ID,EOD_DATE,EOD_NO,EOD_DIV,CODE_1,CODE_2,CODE_3,STR_A,STR_B,DATA_1,DATA_2,DATA_3,DATA_4,DATA_5,DATA_6,DATA_7,DATA_8,DATA_9,DATA_10,SEISAN_FLG,TENKEN_FLG,CREATE_DATE,UPDATE_DATE) ";

			m_cb += " select ";
			m_cb += " " + m_sSHOP_ID ;
			m_cb += "," + m_sTERM_ID ;
			m_cb += "," + clss.StrDateTime ( m_sEOD_DATE );
			m_cb += "," + m_sEOD_NO ;
			m_cb += ",9";
			m_cb += "," + int_Kubun.ToString();
			// CODE_2 is the PLU code and CODE_3 the department class. Both go to Get_商品_サービス名 to
			// find the name.
			m_cb += ",PLU_CODE";
			m_cb += ",BUMON_KUBUN";
			m_cb += ",''";
			m_cb += ",''";
			m_cb +=  ",sum(DUMMY_SURYO) ";
			// DATA_2 is the line amount with the line discount left in.
			m_cb += ",sum(KINGAKU_KOMI)";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += "," + strSEISAN_FLG.ToString();
			m_cb += "," + strTENKEN_FLG.ToString();
			m_cb += "," + clss.StrDateTime ( System.DateTime.Now.ToString() );
			m_cb += "," + clss.StrDateTime ( System.DateTime.Now.ToString() );
			m_cb += " from   temp_TRAN_POS_ITEM " ;
			m_cb += " Where  (KUBUN = 1 or KUBUN = 2 or KUBUN = 3)";
			// BUMON_KUBUN = 1 limits this list to one department class.
			m_cb += " and  BUMON_KUBUN = 1 ";
			m_cb += " and  LINE_DELETE_FLG=0 ";			
			m_cb += " group by PLU_CODE ,BUMON_KUBUN ";

			GetDB().SQL_Execute( m_cb );

			Set_Name_物販サービス名("9" , int_Kubun.ToString() );

			/////////////
			//金券販売
			/////////////
			SetInfoText ( lblInfo2 , "金券販売　設定中" ) ;
			
			int_Kubun = 898;
			m_cb = "";
			m_cb += "insert into temp_TRAN_SEISAN_Z (SHOP_ID,TERM_ID,EOD_DATE,EOD_NO,EOD_DIV,CODE_1,CODE_2,CODE_3,STR_A,STR_B,DATA_1,DATA_2,DATA_3,DATA_4,DATA_5,DATA_6,DATA_7,DATA_8,DATA_9,DATA_10,SEISAN_FLG,TENKEN_FLG,CREATE_DATE,UPDATE_DATE) ";

			m_cb += " select ";
			m_cb += " " + m_sSHOP_ID ;
			m_cb += "," + m_sTERM_ID ;
			m_cb += "," + clss.StrDateTime ( m_sEOD_DATE );
			m_cb += "," + m_sEOD_NO ;
			m_cb += ",9";
			m_cb += "," + int_Kubun.ToString();
			// CODE_2 is the voucher item code and CODE_3 the payment kind. Set_Name_金券名 gives each
			// pair its own label.
			m_cb += ",ITEM_CODE";
			m_cb += ",NYUKIN_KUBUN";
			m_cb += ",''";
			m_cb += ",''";
			m_cb +=  ",sum(DUMMY_SURYO) ";
			m_cb += ",sum(KINGAKU_KOMI)";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += "," + strSEISAN_FLG.ToString();
			m_cb += "," + strTENKEN_FLG.ToString();
			m_cb += "," + clss.StrDateTime ( System.DateTime.Now.ToString() );
			m_cb += "," + clss.StrDateTime ( System.DateTime.Now.ToString() );
			m_cb += " from   temp_TRAN_POS_KINKEN " ;
			m_cb += " Where  (KUBUN = 1 or KUBUN = 2 or KUBUN = 3)";
			// Voided voucher lines are left out, but no DELETE_FLG condition is applied here,
			// unlike the 1108 rows.
			m_cb += " and  LINE_DELETE_FLG=0 ";			
			m_cb += " group by ITEM_CODE ,NYUKIN_KUBUN ";

			GetDB().SQL_Execute( m_cb );

			Set_Name_金券名("9" , int_Kubun.ToString() );


			/////////////
			//金券テンダー別 トランザクション集計
			/////////////
			SetInfoText (lblInfo2, "金券テンダー別　トランザクション集計中");

			// Code 1108 writes one voucher row per item code, payment kind and name, through the
			// 12-argument Set会計Z. Here int_buf is the payment kind (CODE_2), the voucher code is
			// CODE_3, quantity is DATA_1, amount is DATA_2 and the voucher name is STR_B.
			tlButton_Tenken_3OnClick = 1108;
			int_buf = 0;
			dbl客数 = 0;
			dbl預り = 0;
			dbl一括値引き計 = 0;
			str_buf = "";
			// Receives the voucher name, which is passed to Set会計Z as STR_B.
			string int_buf2 = "";
			int int_KINKEN_CODE = 0;

			int cntK ;
			int iK ;
			cntK = 0;
			iK = 0;
			// Buffer for the voucher groups. Each row holds ITEM_CODE, NYUKIN_KUBUN, KINKEN_NAME,
			// quantity and amount, in that order.
			string[,] str_buf2 = new string [999,30];



			m_cb = "";
			m_cb += " Select ";
			m_cb += "   ITEM_CODE";
			m_cb += "  ,NYUKIN_KUBUN";
			m_cb += "  ,KINKEN_NAME";
			m_cb += "  ,sum(SURYO)";
			m_cb += "  ,sum(KINGAKU_KOMI)";
			m_cb += " From   temp_TRAN_POS_KINKEN ";
			m_cb += " Where ";
			m_cb += "    (KUBUN = 1 or KUBUN = 2 or KUBUN = 3)";
			m_cb += " and LINE_DELETE_FLG=0 ";
			m_cb += " and DELETE_FLG=0 ";		
			m_cb += " Group by ";
			m_cb += "   ITEM_CODE ";
			m_cb += "  ,NYUKIN_KUBUN";
			m_cb += "  ,KINKEN_NAME"	;

			// cntK drives the loop, so when there are no voucher groups no 1108 rows are written.
			cntK = GetDB().SQL_Select ( m_cb  , str_buf2 ) ;

			for (  iK = 0 ; iK < cntK ; iK ++ )
			{
				// Column 1, NYUKIN_KUBUN, becomes CODE_2. Column 0, ITEM_CODE, becomes CODE_3 as
				// an integer.
				int_buf = global.getInt( str_buf2 [iK,1] );
				int_KINKEN_CODE = global.getInt(str_buf2 [iK,0]);
				int_buf2 = str_buf2 [iK,2];
				// global.getInt keeps the whole-number part only, so amounts are taken as whole
				// yen.
				dbl預り = global.getInt ( str_buf2 [iK,3] ) ;
				dbl客数 = global.getInt ( str_buf2 [iK,4] );

				// The 12-argument overload is the one that writes CODE_3 and STR_B.
				Set会計Z ( m_sSHOP_ID , m_sTERM_ID , m_sEOD_DATE , m_sEOD_NO , tlButton_Tenken_3OnClick , int_buf , int_KINKEN_CODE , dbl預り , dbl客数 , dbl一括値引き計 , str_buf ,int_buf2 ) ;
			
			}


			///////////////////
			//現金合計
			//////////////////
			SetInfoText (lblInfo2, "現金売上合計 設定中");

			// Codes 21, 22, 25 and 26 hold amounts as sold. Codes 201, 202, 205 and 206 hold the
			// amounts tendered for cash, card, coupon and credit. These rows carry their label in
			// STR_B and CODE_2 = 0.
			tlButton_Tenken_3OnClick = 21;
			dbl客数 = 0;

			m_cb = "";
			m_cb += "insert into temp_TRAN_SEISAN_Z (SHOP_ID,TERM_ID,EOD_DATE,EOD_NO,EOD_DIV,CODE_1,CODE_2,CODE_3,STR_A,STR_B,DATA_1,DATA_2,DATA_3,DATA_4,DATA_5,DATA_6,DATA_7,DATA_8,DATA_9,DATA_10,SEISAN_FLG,TENKEN_FLG,CREATE_DATE,UPDATE_DATE) ";

			m_cb += " select ";
			m_cb += " " + m_sSHOP_ID ;
			m_cb += "," + m_sTERM_ID ;
			m_cb += "," + clss.StrDateTime ( m_sEOD_DATE );
			m_cb += "," + m_sEOD_NO ;
			m_cb += ",9";
			m_cb += "," + tlButton_Tenken_3OnClick.ToString();
			// CODE_2 and CODE_3 are set to 0 for these fixed totals.
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",''";
			// The label goes into STR_B, and STR_A stays empty.
			m_cb += ",'現金売上合計'";
			m_cb +=  " ,sum(DUMMY_SURYO) ";
			// Amount sold on KAIKEI_TYPE 1 tender rows. Code 201 below takes the amount tendered
			// on the same rows.
			m_cb += ",sum(KAIKEI_URIAGE) ";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += "," + strSEISAN_FLG.ToString();
			m_cb += "," + strTENKEN_FLG.ToString();
			m_cb += "," + clss.StrDateTime ( System.DateTime.Now.ToString() );
			m_cb += "," + clss.StrDateTime ( System.DateTime.Now.ToString() );
			m_cb += " from   temp_TRAN_POS_KAIKEI " ;
			m_cb += " Where  DELETE_FLG = 0 and (KUBUN = 1 or KUBUN = 2 or KUBUN = 3)";
			m_cb += " and    KAIKEI_TYPE = 1";
			m_cb += " and    HIURIAGE_FLG= 0";

			GetDB().SQL_Execute( m_cb ) ;

			tlButton_Tenken_3OnClick = 201;
			dbl客数 = 0;

			m_cb = "";
			m_cb += "insert into temp_TRAN_SEISAN_Z (SHOP_ID,TERM_ID,EOD_DATE,EOD_NO,EOD_DIV,CODE_1,CODE_2,CODE_3,STR_A,STR_B,DATA_1,DATA_2,DATA_3,DATA_4,DATA_5,DATA_6,DATA_7,DATA_8,DATA_9,DATA_10,SEISAN_FLG,TENKEN_FLG,CREATE_DATE,UPDATE_DATE) ";

			m_cb += " select ";
			m_cb += " " + m_sSHOP_ID ;
			m_cb += "," + m_sTERM_ID ;
			m_cb += "," + clss.StrDateTime ( m_sEOD_DATE );
			m_cb += "," + m_sEOD_NO ;
			m_cb += ",9";
			m_cb += "," + tlButton_Tenken_3OnClick.ToString();
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",''";
			m_cb += ",'現金売上預り合計'";
			m_cb +=  " ,sum(DUMMY_SURYO) ";
			// Tendered cash can exceed the amount sold by the change given. A 7800 sale paid with
			// 10000 adds 7800 to code 21 and 10000 to code 201.
			m_cb += ",sum(KAIKEI_AZUKARI) ";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += "," + strSEISAN_FLG.ToString();
			m_cb += "," + strTENKEN_FLG.ToString();
			m_cb += "," + clss.StrDateTime ( System.DateTime.Now.ToString() );
			m_cb += "," + clss.StrDateTime ( System.DateTime.Now.ToString() );
			m_cb += " from   temp_TRAN_POS_KAIKEI" ;
			m_cb += " Where  DELETE_FLG = 0 and (KUBUN = 1 or KUBUN = 2 or KUBUN = 3)";
			m_cb += " and    KAIKEI_TYPE = 1";
			m_cb += " and    HIURIAGE_FLG= 0";

			GetDB().SQL_Execute( m_cb ) ;

			/////////////
			//クレジット合計
			/////////////
			SetInfoText ( lblInfo2 , "クレジット合計 設定中" ) ;

			tlButton_Tenken_3OnClick = 22;
			dbl客数 = 0;

			m_cb = "";
			m_cb += "insert into temp_TRAN_SEISAN_Z (SHOP_ID,TERM_ID,EOD_DATE,EOD_NO,EOD_DIV,CODE_1,CODE_2,CODE_3,STR_A,STR_B,DATA_1,DATA_2,DATA_3,DATA_4,DATA_5,DATA_6,DATA_7,DATA_8,DATA_9,DATA_10,SEISAN_FLG,TENKEN_FLG,CREATE_DATE,UPDATE_DATE) ";

			m_cb += " select ";
			m_cb += " " + m_sSHOP_ID ;
			m_cb += "," + m_sTERM_ID ;
			m_cb += "," + clss.StrDateTime ( m_sEOD_DATE );
			m_cb += "," + m_sEOD_NO ;
			m_cb += ",9";
			m_cb += "," + tlButton_Tenken_3OnClick.ToString();
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",''";
			m_cb += ",'クレジット売上合計'";
			m_cb +=  ",sum(DUMMY_SURYO) ";
			// Card sales as sold, for the listed KAIKEI_TYPE values.
			m_cb += ",sum(KAIKEI_URIAGE)";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += "," + strSEISAN_FLG.ToString();
			m_cb += "," + strTENKEN_FLG.ToString();
			m_cb += "," + clss.StrDateTime ( System.DateTime.Now.ToString() );
			m_cb += "," + clss.StrDateTime ( System.DateTime.Now.ToString() );
			m_cb += " from   temp_TRAN_POS_KAIKEI " ;
			m_cb += " Where  DELETE_FLG = 0 and (KUBUN = 1 or KUBUN = 2 or KUBUN = 3)";
			// This is a narrower list than the 20–31 range used for the card-brand detail.
			m_cb += "  and   (KAIKEI_TYPE = 20 or KAIKEI_TYPE = 21 or KAIKEI_TYPE = 22 or KAIKEI_TYPE = 30 or KAIKEI_TYPE = 31)";

			GetDB().SQL_Execute( m_cb ) ;

			tlButton_Tenken_3OnClick = 202;
			dbl客数 = 0;


			m_cb = "";
			m_cb += "insert into temp_TRAN_SEISAN_Z (SHOP_ID,TERM_ID,EOD_DATE,EOD_NO,EOD_DIV,CODE_1,CODE_2,CODE_3,STR_A,STR_B,DATA_1,DATA_2,DATA_3,DATA_4,DATA_5,DATA_6,DATA_7,DATA_8,DATA_9,DATA_10,SEISAN_FLG,TENKEN_FLG,CREATE_DATE,UPDATE_DATE) ";

			m_cb += " select ";
			m_cb += " " + m_sSHOP_ID ;
			m_cb += "," + m_sTERM_ID ;
			m_cb += "," + clss.StrDateTime ( m_sEOD_DATE );
			m_cb += "," + m_sEOD_NO ;
			m_cb += ",9";
			m_cb += "," + tlButton_Tenken_3OnClick.ToString();
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",''";
			m_cb += ",'クレジット預り合計'";
			m_cb +=  ",sum(DUMMY_SURYO) ";
			// Amounts tendered on the same card rows.
			m_cb += ",sum(KAIKEI_AZUKARI)";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += "," + strSEISAN_FLG.ToString();
			m_cb += "," + strTENKEN_FLG.ToString();
			m_cb += "," + clss.StrDateTime ( System.DateTime.Now.ToString() );
			m_cb += "," + clss.StrDateTime ( System.DateTime.Now.ToString() );
			m_cb += " from   temp_TRAN_POS_KAIKEI " ;
			m_cb += " Where  DELETE_FLG = 0 and (KUBUN = 1 or KUBUN = 2 or KUBUN = 3)";
			m_cb += "  and   (KAIKEI_TYPE = 20 or KAIKEI_TYPE = 21 or KAIKEI_TYPE = 22 or KAIKEI_TYPE = 30 or KAIKEI_TYPE = 31)";

			GetDB().SQL_Execute( m_cb ) ;


			/////////////
			//クーポン合計
			/////////////
			SetInfoText ( lblInfo2 , "クーポン合計 設定中" ) ;

			tlButton_Tenken_3OnClick = 25;
			dbl客数 = 0;


			m_cb = "";
			m_cb += "insert into temp_TRAN_SEISAN_Z (SHOP_ID,TERM_ID,EOD_DATE,EOD_NO,EOD_DIV,CODE_1,CODE_2,CODE_3,STR_A,STR_B,DATA_1,DATA_2,DATA_3,DATA_4,DATA_5,DATA_6,DATA_7,DATA_8,DATA_9,DATA_10,SEISAN_FLG,TENKEN_FLG,CREATE_DATE,UPDATE_DATE) ";

			m_cb += " select ";
			m_cb += " " + m_sSHOP_ID ;
			m_cb += "," + m_sTERM_ID ;
			m_cb += "," + clss.StrDateTime ( m_sEOD_DATE );
			m_cb += "," + m_sEOD_NO ;
			m_cb += ",9";
			m_cb += "," + tlButton_Tenken_3OnClick.ToString();
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",''";
			m_cb += ",'利用券売上合計'";
			m_cb += ", sum(DUMMY_SURYO)   ";
			// Coupon tenders (KAIKEI_TYPE 51 with a coupon code), as sold. The 850 list uses the
			// same filter but sums the amount tendered.
			m_cb += ", sum(KAIKEI_URIAGE)";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += "," + strSEISAN_FLG.ToString();
			m_cb += "," + strTENKEN_FLG.ToString();
			m_cb += "," + clss.StrDateTime ( System.DateTime.Now.ToString() );
			m_cb += "," + clss.StrDateTime ( System.DateTime.Now.ToString() );
			m_cb += " from   temp_TRAN_POS_KAIKEI" ;
			m_cb += " Where  DELETE_FLG = 0 and (KUBUN = 1 or KUBUN = 2 or KUBUN = 3)";
			m_cb += " and    temp_TRAN_POS_KAIKEI.COUPON_CODE <> ''";
			m_cb += " and    temp_TRAN_POS_KAIKEI.KAIKEI_TYPE = 51";

			GetDB().SQL_Execute( m_cb ) ;

			tlButton_Tenken_3OnClick = 205;
			dbl客数 = 0;


			m_cb = "";
			m_cb += "insert into temp_TRAN_SEISAN_Z (SHOP_ID,TERM_ID,EOD_DATE,EOD_NO,EOD_DIV,CODE_1,CODE_2,CODE_3,STR_A,STR_B,DATA_1,DATA_2,DATA_3,DATA_4,DATA_5,DATA_6,DATA_7,DATA_8,DATA_9,DATA_10,SEISAN_FLG,TENKEN_FLG,CREATE_DATE,UPDATE_DATE) ";

			m_cb += " select ";
			m_cb += " " + m_sSHOP_ID ;
			m_cb += "," + m_sTERM_ID ;
			m_cb += "," + clss.StrDateTime ( m_sEOD_DATE );
			m_cb += "," + m_sEOD_NO ;
			m_cb += ",9";
			m_cb += "," + tlButton_Tenken_3OnClick.ToString();
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",''";
			m_cb += ",'利用券預り合計'";
			m_cb +=  " ,sum(DUMMY_SURYO) ";
			// Amount tendered in coupons. With the same filter as the 850 list, this equals the
			// sum of that list's DATA_2 values.
			m_cb += ",sum(KAIKEI_AZUKARI)";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += "," + strSEISAN_FLG.ToString();
			m_cb += "," + strTENKEN_FLG.ToString();
			m_cb += "," + clss.StrDateTime ( System.DateTime.Now.ToString() );
			m_cb += "," + clss.StrDateTime ( System.DateTime.Now.ToString() );
			m_cb += " from   temp_TRAN_POS_KAIKEI" ;
			m_cb += " Where  DELETE_FLG = 0 and (KUBUN = 1 or KUBUN = 2 or KUBUN = 3)";
			m_cb += " and    temp_TRAN_POS_KAIKEI.COUPON_CODE <> ''";
			m_cb += " and    temp_TRAN_POS_KAIKEI.KAIKEI_TYPE = 51";

			GetDB().SQL_Execute( m_cb ) ;


			/////////////
			//売掛合計
			/////////////
			SetInfoText ( lblInfo2 , "売掛合計 設定中" ) ;

			tlButton_Tenken_3OnClick = 26;
			dbl客数 = 0;

			m_cb = "";
			m_cb += "insert into temp_TRAN_SEISAN_Z (SHOP_ID,TERM_ID,EOD_DATE,EOD_NO,EOD_DIV,CODE_1,CODE_2,CODE_3,STR_A,STR_B,DATA_1,DATA_2,DATA_3,DATA_4,DATA_5,DATA_6,DATA_7,DATA_8,DATA_9,DATA_10,SEISAN_FLG,TENKEN_FLG,CREATE_DATE,UPDATE_DATE) ";

			m_cb += " select ";
			m_cb += " " + m_sSHOP_ID ;
			m_cb += "," + m_sTERM_ID ;
			m_cb += "," + clss.StrDateTime ( m_sEOD_DATE );
			m_cb += "," + m_sEOD_NO ;
			m_cb += ",9";
			m_cb += "," + tlButton_Tenken_3OnClick.ToString();
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",''";
			m_cb += ",'売掛売上合計'";
			m_cb +=  " ,sum(DUMMY_SURYO) ";
			// The credit total as sold. Its filter differs from the 860 list, which also requires
			// KAIKEI_TYPE 40–41 and HIURIAGE_FLG = 0, so the two figures can differ.
			m_cb += ",sum(KAIKEI_URIAGE)";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += "," + strSEISAN_FLG.ToString();
			m_cb += "," + strTENKEN_FLG.ToString();
			m_cb += "," + clss.StrDateTime ( System.DateTime.Now.ToString() );
			m_cb += "," + clss.StrDateTime ( System.DateTime.Now.ToString() );
			m_cb += " from   temp_TRAN_POS_KAIKEI" ;
			m_cb += " Where  DELETE_FLG = 0 and (KUBUN = 1 or KUBUN = 2 or KUBUN = 3)";
			// The credit total takes every row with a customer code, whatever its KAIKEI_TYPE and
			// HIURIAGE_FLG.
			m_cb += " and    TOKUISAKI_CODE <> ''";

			GetDB().SQL_Execute( m_cb ) ;

			tlButton_Tenken_3OnClick = 206;
			dbl客数 = 0;


			m_cb = "";
			m_cb += "insert into temp_TRAN_SEISAN_Z (SHOP_ID,TERM_ID,EOD_DATE,EOD_NO,EOD_DIV,CODE_1,CODE_2,CODE_3,STR_A,STR_B,DATA_1,DATA_2,DATA_3,DATA_4,DATA_5,DATA_6,DATA_7,DATA_8,DATA_9,DATA_10,SEISAN_FLG,TENKEN_FLG,CREATE_DATE,UPDATE_DATE) ";

			m_cb += " select ";
			m_cb += " " + m_sSHOP_ID ;
			m_cb += "," + m_sTERM_ID ;
			m_cb += "," + clss.StrDateTime ( m_sEOD_DATE );
			m_cb += "," + m_sEOD_NO ;
			m_cb += ",9";
			m_cb += "," + tlButton_Tenken_3OnClick.ToString();
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",''";
			m_cb += ",'売掛預り合計'";
			m_cb +=  " ,sum(DUMMY_SURYO) ";
			m_cb += ",sum(KAIKEI_AZUKARI)";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += ",0";
			m_cb += "," + strSEISAN_FLG.ToString();
			m_cb += "," + strTENKEN_FLG.ToString();
			m_cb += "," + clss.StrDateTime ( System.DateTime.Now.ToString() );
			m_cb += "," + clss.StrDateTime ( System.DateTime.Now.ToString() );
			m_cb += " from   temp_TRAN_POS_KAIKEI" ;
			m_cb += " Where  DELETE_FLG = 0 and (KUBUN = 1 or KUBUN = 2 or KUBUN = 3)";
			m_cb += " and    TOKUISAKI_CODE <> ''";

			GetDB().SQL_Execute( m_cb ) ;


			/////////////
			//釣銭準備金
			/////////////
			SetInfoText ( lblInfo2 , "釣銭準備金 設定中" ) ;

			dbl釣銭 = 0 ;

			i = 0 ;
			j = 0 ;
			m_cb = "";
			// Opening float (code 155): the denomination total of the highest-numbered KUBUN 41
			// drawer record for this till. Only row 0 of the descending order is read, so earlier
			// float entries are ignored.
			m_cb += " select NOTE10000_KINGAKU + NOTE5000_KINGAKU + NOTE2000_KINGAKU + NOTE1000_KINGAKU + COIN500_KINGAKU + COIN100_KINGAKU + COIN50_KINGAKU + COIN10_KINGAKU + COIN5_KINGAKU + COIN1_KINGAKU";
				m_cb += " from temp_TRAN_POS_GENKIN Where KUBUN = 41";					
				// TERM_ID comes straight from the caller. Without it, a float record from another
				// till copied in above could be chosen.
				m_cb += " and TERM_ID =" + m_sTERM_ID ;
				m_cb += " Order by " ;
				// Sorting by descending DEN_NO puts the highest receipt number first, and that is
				// the only row read.
				m_cb += "  Den_no desc ";


			cnt = GetDB().SQL_Select ( m_cb  , strWK ) ;
			i = 0 ;
			j = 0 ;
			// dbl釣銭 was just set to 0, so this is simply the row 0 value. It is also the first
			// term of the over/short figure.
			dbl釣銭 = dbl釣銭 +  Convert.ToDouble( clss.GetVal ( strWK [ i , j ] ) ) ;

			tlButton_Tenken_3OnClick = 155;
			dbl預り = 0;
			dbl客数 = dbl釣銭;
			dbl一括値引き計 = 0;

				// Code 155 stores the float in DATA_2, with its label in STR_A.
				Set会計Z (  m_sSHOP_ID , m_sTERM_ID , m_sEOD_DATE , m_sEOD_NO , tlButton_Tenken_3OnClick , int_buf  , dbl預り , dbl客数 , dbl一括値引き計 ,"釣銭準備金" ) ;

			/////////////
			//出金
			/////////////
			SetInfoText ( lblInfo2 , "出金 設定中" ) ;

			dbl出金 = 0 ;

			m_cb = "";
			// Pay-outs (KUBUN 42), pay-ins (43) and pick-ups (44) are summed over all tills. The
			// float and the final count are limited to this till.
			m_cb += " select sum(NOTE10000_KINGAKU) + sum(NOTE5000_KINGAKU) + sum(NOTE2000_KINGAKU) + sum(NOTE1000_KINGAKU) + sum(COIN500_KINGAKU) + sum(COIN100_KINGAKU) + sum(COIN50_KINGAKU) + sum(COIN10_KINGAKU) + sum(COIN5_KINGAKU) + sum(COIN1_KINGAKU)";
				// Sums the ten KINGAKU columns over all KUBUN 42 rows. For example, two pay-outs
				// of 1000 each give 2000.
				m_cb += " from temp_TRAN_POS_GENKIN Where KUBUN = 42";
			
			cnt = GetDB().SQL_Select ( m_cb  , strWK ) ;
			i = 0 ;
			j = 0 ;
			// Used again in the over/short figure.
			dbl出金 = Convert.ToDouble( clss.GetVal ( strWK [ i , j ] ) ) ;
			j = j + 1 ;

			tlButton_Tenken_3OnClick = 153;
			dbl預り = 0;
			dbl客数 = dbl出金;
			dbl一括値引き計 = 0;
			
				// Code 153 holds the pay-outs in DATA_2.
				Set会計Z (  m_sSHOP_ID , m_sTERM_ID , m_sEOD_DATE , m_sEOD_NO , tlButton_Tenken_3OnClick , int_buf  , dbl預り , dbl客数 , dbl一括値引き計 ,"出金" ) ;

			/////////////
			//入金
			/////////////
			SetInfoText ( lblInfo2 , "入金 設定中" ) ;

			dbl入金 = 0 ;

			m_cb = "";
			m_cb += " select sum(NOTE10000_KINGAKU) + sum(NOTE5000_KINGAKU) + sum(NOTE2000_KINGAKU) + sum(NOTE1000_KINGAKU) + sum(COIN500_KINGAKU) + sum(COIN100_KINGAKU) + sum(COIN50_KINGAKU) + sum(COIN10_KINGAKU) + sum(COIN5_KINGAKU) + sum(COIN1_KINGAKU)";
				m_cb += " from temp_TRAN_POS_GENKIN Where KUBUN = 43";
			
			cnt = GetDB().SQL_Select ( m_cb  , strWK ) ;
			i = 0 ;
			j = 0 ;
			// Pay-ins are added back in the over/short figure.
			dbl入金 = Convert.ToDouble( clss.GetVal ( strWK [ i , j ] ) ) ;
			j = j + 1 ;

			tlButton_Tenken_3OnClick = 151;
			dbl預り = 0;
			dbl客数 = dbl入金;
			dbl一括値引き計 = 0;

				// Code 151 holds the pay-ins in DATA_2.
				Set会計Z (  m_sSHOP_ID , m_sTERM_ID , m_sEOD_DATE , m_sEOD_NO , tlButton_Tenken_3OnClick , int_buf  , dbl預り , dbl客数 , dbl一括値引き計 ,"入金" ) ;


			/////////////
			//回収
			/////////////
			SetInfoText ( lblInfo2 , "回収金 設定中" ) ;

			dbl回収 = 0 ;

			m_cb = "";
			m_cb += " select sum(NOTE10000_KINGAKU) + sum(NOTE5000_KINGAKU) + sum(NOTE2000_KINGAKU) + sum(NOTE1000_KINGAKU) + sum(COIN500_KINGAKU) + sum(COIN100_KINGAKU) + sum(COIN50_KINGAKU) + sum(COIN10_KINGAKU) + sum(COIN5_KINGAKU) + sum(COIN1_KINGAKU)";
				m_cb += " from temp_TRAN_POS_GENKIN Where KUBUN = 44";
			
			cnt = GetDB().SQL_Select ( m_cb  , strWK ) ;
			i = 0 ;
			j = 0 ;
			// Pick-ups lower the expected drawer balance in the over/short figure.
			dbl回収 = Convert.ToDouble( clss.GetVal ( strWK [ i , j ] ) ) ;
			j = j + 1 ;

			tlButton_Tenken_3OnClick = 154;
			dbl預り = 0;
			dbl客数 = dbl回収;
			dbl一括値引き計 = 0;

				// Code 154 holds the pick-ups in DATA_2.
				Set会計Z (  m_sSHOP_ID , m_sTERM_ID , m_sEOD_DATE , m_sEOD_NO , tlButton_Tenken_3OnClick , int_buf  , dbl預り , dbl客数 , dbl一括値引き計 ,"回収" ) ;


			/////////////
			//最終精算金額
			/////////////
			SetInfoText ( lblInfo2 , "最終精算金額 設定中" ) ;


			dbl精算最終金額 = 0 ;	
			dbl精算最終金額 = 0 ;
			
			m_cb = "";
			m_cb += " select NOTE10000_KINGAKU + NOTE5000_KINGAKU + NOTE2000_KINGAKU + NOTE1000_KINGAKU + COIN500_KINGAKU + COIN100_KINGAKU + COIN50_KINGAKU + COIN10_KINGAKU + COIN5_KINGAKU + COIN1_KINGAKU";
				// Final drawer count (code 159), taken from the latest KUBUN 49 record for this
				// till.
				m_cb += " from temp_TRAN_POS_GENKIN Where KUBUN = 49";
				m_cb += " and TERM_ID =" + m_sTERM_ID ;
				m_cb += " Order by " ;
				m_cb += "  Den_no desc ";


			cnt = GetDB().SQL_Select ( m_cb  , strWK ) ;
			i = 0 ;
			j = 0 ;
			// Counted cash in the drawer. The over/short figure compares it with the float plus
			// cash sales.
			dbl精算最終金額 = dbl精算最終金額 +  Convert.ToDouble( clss.GetVal ( strWK [ i , j ] ) ) ;

			tlButton_Tenken_3OnClick = 159;
			dbl預り = 0;
			dbl客数 = dbl精算最終金額;
			dbl一括値引き計 = 0;

				// Code 159 holds the counted total in DATA_2.
				Set会計Z (  m_sSHOP_ID , m_sTERM_ID , m_sEOD_DATE , m_sEOD_NO , tlButton_Tenken_3OnClick , int_buf  , dbl預り , dbl客数 , dbl一括値引き計 ,"精算最終金額" ) ;


			/////////////
			//現金売上
			/////////////
			dbl現金売上 = 0 ;

			m_cb = "";
			// Same rows as code 21, read into a variable for the over/short figure. No separate
			// row is written for this value.
			m_cb += " select sum(KAIKEI_URIAGE)";
			m_cb += " from   temp_TRAN_POS_KAIKEI" ;
			m_cb += " Where  DELETE_FLG = 0 and (KUBUN = 1 or KUBUN = 2 or KUBUN = 3)";
			m_cb += " and    KAIKEI_TYPE = 1";
			m_cb += " and    HIURIAGE_FLG= 0";

			cnt = GetDB().SQL_Select ( m_cb  , strWK ) ;
			i = 0 ;
			j = 0 ;
			dbl現金売上 = Convert.ToDouble( clss.GetVal ( strWK [ i , j ] ) ) ;
			j = j + 1 ;


			/////////////
			//釣有クーポン
			/////////////
			SetInfoText ( lblInfo2 , "釣有クーポン現金釣り 設定中" ) ;

			dbl商品券釣銭 = 0;


			i = 0 ;
			j = 0 ;		
			m_cb = "";
			m_cb += " select sum(GENKIN_TURI)";
			m_cb += " from   temp_TRAN_POS_KAIKEI" ;
			m_cb += " Where  DELETE_FLG = 0 and (KUBUN = 1 or KUBUN = 2 or KUBUN = 3)";
			// Change given in cash for non-cash tenders (code 168). Cash in the drawer falls by
			// this amount.
			m_cb += " and    KAIKEI_TYPE <> 1";

			cnt = GetDB().SQL_Select ( m_cb  , strWK ) ;
			i = 0 ;
			j = 0 ;
			// Summed over the non-cash tender rows of every till copied above.
			dbl商品券釣銭 = Convert.ToDouble( clss.GetVal ( strWK [ i , j ] ) ) ;

			tlButton_Tenken_3OnClick = 168;
			dbl預り = 0;
			dbl客数 = dbl商品券釣銭;
			dbl一括値引き計 = 0;
			
				Set会計Z (  m_sSHOP_ID , m_sTERM_ID , m_sEOD_DATE , m_sEOD_NO , tlButton_Tenken_3OnClick , int_buf  , dbl預り , dbl客数 , dbl一括値引き計 ,"釣有クーポン現金釣り" ) ;


			/////////////
			//現金過不足
			/////////////
			SetInfoText ( lblInfo2 , "現金過不足 設定中" ) ;
			// Over/short (code 169) = float + cash sales - (counted + change for vouchers +
			// pay-outs + pick-ups - pay-ins). For example, 30000 + 120000 - (148000 + 500 + 2000 +
			// 0 - 1000) = 500. A positive value means the drawer holds less than expected.
			dbl現金過不足 = dbl釣銭 + dbl現金売上 - (dbl精算最終金額 + dbl商品券釣銭 + dbl出金 + dbl回収 - dbl入金);

			// DATA_2 of code 169 carries the over/short value.
			tlButton_Tenken_3OnClick = 169 ;
			dbl預り = 0;
			dbl客数 = dbl現金過不足;
			dbl一括値引き計 = 0;
			
				Set会計Z (  m_sSHOP_ID , m_sTERM_ID , m_sEOD_DATE , m_sEOD_NO , tlButton_Tenken_3OnClick , int_buf  , dbl預り , dbl客数 , dbl一括値引き計 ,"現金過不足" ) ;



			/////////////
			//最終
			/////////////
			SetInfoText ( lblInfo2 , "最終処理中" ) ;

			// Rows written by Set会計Z fill only some columns. The remaining nulls are set to 0 or
			// '' so the report and the flag filters work on every row.
			m_cb = "Update 	temp_TRAN_SEISAN_Z set DATA_1  = 0 Where DATA_1 is null";
			GetDB().SQL_Execute( m_cb );
			m_cb = "Update 	temp_TRAN_SEISAN_Z set DATA_2  = 0 Where DATA_2 is null";
			GetDB().SQL_Execute( m_cb );
			m_cb = "Update 	temp_TRAN_SEISAN_Z set DATA_3  = 0 Where DATA_3 is null";
			GetDB().SQL_Execute( m_cb );
			m_cb = "Update 	temp_TRAN_SEISAN_Z set DATA_4  = 0 Where DATA_4 is null";
			GetDB().SQL_Execute( m_cb );
			m_cb = "Update 	temp_TRAN_SEISAN_Z set DATA_5  = 0 Where DATA_5 is null";
			GetDB().SQL_Execute( m_cb );
			m_cb = "Update 	temp_TRAN_SEISAN_Z set DATA_6  = 0 Where DATA_6 is null";
			GetDB().SQL_Execute( m_cb );
			m_cb = "Update 	temp_TRAN_SEISAN_Z set DATA_7  = 0 Where DATA_7 is null";
			GetDB().SQL_Execute( m_cb );
			m_cb = "Update 	temp_TRAN_SEISAN_Z set DATA_8  = 0 Where DATA_8 is null";
			GetDB().SQL_Execute( m_cb );
			m_cb = "Update 	temp_TRAN_SEISAN_Z set DATA_9  = 0 Where DATA_9 is null";
			GetDB().SQL_Execute( m_cb );
			m_cb = "Update 	temp_TRAN_SEISAN_Z set DATA_10 = 0 Where DATA_10 is null";
			GetDB().SQL_Execute( m_cb );
			m_cb = "Update 	temp_TRAN_SEISAN_Z set CODE_3  = '' Where CODE_3 is null";
			GetDB().SQL_Execute( m_cb );
			m_cb = "Update 	temp_TRAN_SEISAN_Z set STR_A   = '' Where STR_A is null";
			GetDB().SQL_Execute( m_cb );
			m_cb = "Update 	temp_TRAN_SEISAN_Z set STR_B   = '' Where STR_B is null";
			GetDB().SQL_Execute( m_cb );
			m_cb = "Update 	temp_TRAN_SEISAN_Z set CREATE_DATE   = Now() Where CREATE_DATE is null";
			GetDB().SQL_Execute( m_cb );
			m_cb = "Update 	temp_TRAN_SEISAN_Z set UPDATE_DATE   = Now() Where UPDATE_DATE is null";
			GetDB().SQL_Execute( m_cb );

			// Overwrites the flags on every staged row, including Set会計Z rows that never set them.
			m_cb = "Update    temp_TRAN_SEISAN_Z set TENKEN_FLG = " + strTENKEN_FLG.ToString() ;
			GetDB().SQL_Execute( m_cb );

			m_cb = "Update    temp_TRAN_SEISAN_Z set SEISAN_FLG = " + strSEISAN_FLG.ToString() ;
			// Set after the null pass, so every row ends up with explicit flags. The delete of
			// SEISAN_FLG = 0 rows at the start of the next run depends on that.
			GetDB().SQL_Execute( m_cb );	


			m_cb = "";
			m_cb += "  update  temp_TRAN_SEISAN_Z " ;
			m_cb += "  Set CODE_1='' " ;
			m_cb += "  where " ;
			m_cb += "     CODE_1 is null " ;
			m_cb += "   " ;
			// Null codes, for example from grouping on an empty source column, become '' before
			// the copy.
			GetDB().SQL_Execute( m_cb );	

			m_cb = "";
			m_cb += "  update  temp_TRAN_SEISAN_Z " ;
			m_cb += "  Set CODE_2='' " ;
			m_cb += "  where " ;
			m_cb += "     CODE_2 is null " ;
			m_cb += "   " ;
			GetDB().SQL_Execute( m_cb );	

			m_cb = "";
			m_cb += "  update  temp_TRAN_SEISAN_Z " ;
			m_cb += "  Set CODE_3='' " ;
			m_cb += "  where " ;
			m_cb += "     CODE_3 is null " ;
			m_cb += "   " ;
			GetDB().SQL_Execute( m_cb );	


			/////////////////////////////
			//本番用に保存
			m_cb = "insert into TRAN_SEISAN_Z select * from temp_TRAN_SEISAN_Z";
			// INSERT ... SELECT * matches columns by position. TRAN_SEISAN_Z must therefore list
			// the 24 staging columns in the same order as the CREATE TABLE in
			// proc_Exec_Seisan_Tenken_CreateTempTable.
			GetDB().SQL_Execute(m_cb);
			//////
			SetInfoText ( lblInfo2, "データ作成完了：" + System.DateTime.Now.ToString("yyyy/MM/dd HH:mm") );

		}
		catch(Exception e)
		{
			// The details are shown only in debug mode. Either way the error is returned as -1
			// with strErr set, as the staging tables may be only partly written.
			if ( global.m_sDEBUG_MODE == "1" )
			{
				System.Windows.Forms.MessageBox.Show ( "★デバッグモード：ＯＮ" + "\n" + "\n" + e.Message,"Z/X計算" ) ;
			}
			// The caller gets the exception text in strErr, and iErrorCode keeps whatever value it
			// had.
			strErr = e.Message ;
			// Nothing in this method rolls back the statements that already ran, such as the "Z9"
			// delete or the partial inserts into the temp tables.
			return (-1) ;
		}

		// Reached once the copy into TRAN_SEISAN_Z has run and the final status text is shown.
		return(0);
	}
	


		//共通データ作成-----------------------------------
		private bool Set会計Z(  string strSHOP_CODE 
			, string strTERM_ID 
			, string strEOD_DATE , string strEOD_NO 
			, int iCODE_1 , int iCODE_2 , int iCODE_3
			, double lgDATA_1 , double lgDATA_2 , double lgDATA_3
			, string strA , string strB )
		{

			// Inserts one EOD_DIV 9 row with three codes, three data values and two labels. DATA_4
			// to DATA_10, the flags and the dates are left null here, and the cleanup pass at the
			// end of proc_Exec_Seisan_Tenken fills them, so this must be called before that pass.
			string m_sSQL = "" ;
			clsStr clss = new clsStr () ;


			m_sSQL = "";
			// The values are placed straight into the SQL text. Only strA and strB pass through
			// StrChange.
			m_sSQL += "insert into temp_TRAN_SEISAN_Z (SHOP_ID ,TERM_ID ,EOD_DATE ,EOD_NO ,EOD_DIV ,CODE_1, CODE_2, CODE_3, DATA_1 ,DATA_2 ,DATA_3, STR_A, STR_B) ";
			m_sSQL += " values (";
			// Shop, till and closing number are inserted as given, so they have to be numeric
			// text.
			m_sSQL += " " + strSHOP_CODE;
			m_sSQL += "," + strTERM_ID;
			m_sSQL += "," + clss.StrDateTime ( strEOD_DATE )	;
			m_sSQL += "," + strEOD_NO;
			m_sSQL += ",9";
			m_sSQL += "," + iCODE_1.ToString();
			m_sSQL += "," + iCODE_2.ToString();
			m_sSQL += "," + iCODE_3.ToString();
			// Each double is written with double.ToString(), so a fractional value such as the
			// code 81 average goes into the SQL with its decimals.
			m_sSQL += "," + lgDATA_1.ToString();
			m_sSQL += "," + lgDATA_2.ToString();
			m_sSQL += "," + lgDATA_3.ToString();
			m_sSQL += "," + clss.StrChange(strA);
			// Both labels pass through StrChange, the same helper used for every text value in
			// this class.
			m_sSQL += "," + clss.StrChange(strB);
			m_sSQL += ")" ;

			GetDB().SQL_Execute ( m_sSQL ) ;
			// Returns true once SQL_Execute returns, without reading its result.
			return ( true );

		}



		/// <summary>
		/// Writes one EOD_DIV 9 summary row with two codes and one label, STR_A.
		/// </summary>
		private bool Set会計Z(  string strSHOP_CODE 
			, string strTERM_ID 
			, string strEOD_DATE , string strEOD_NO 
			, int iCODE_1 , int iCODE_2
			, double lgDATA_1 , double lgDATA_2 , double lgDATA_3
			, string strA )
		{

			// Same as the 12-argument form but without CODE_3 and STR_B. Those stay null until the
			// final cleanup sets them to ''.
			string m_sSQL = "" ;


			clsStr clss = new clsStr () ;


			m_sSQL = "";
			m_sSQL += "insert into temp_TRAN_SEISAN_Z (SHOP_ID ,TERM_ID ,EOD_DATE ,EOD_NO ,EOD_DIV ,CODE_1, CODE_2, DATA_1 ,DATA_2 ,DATA_3, STR_A) ";
			m_sSQL += " values (";
			m_sSQL += " " + strSHOP_CODE;
			m_sSQL += "," + strTERM_ID;
			m_sSQL += "," + clss.StrDateTime ( strEOD_DATE )	;
			m_sSQL += "," + strEOD_NO;
			m_sSQL += ",9";
			m_sSQL += "," + iCODE_1.ToString();
			m_sSQL += "," + iCODE_2.ToString();
			m_sSQL += "," + lgDATA_1.ToString();
			m_sSQL += "," + lgDATA_2.ToString();
			m_sSQL += "," + lgDATA_3.ToString();
			m_sSQL += "," + clss.StrChange(strA);
			m_sSQL += ")" ;

			GetDB().SQL_Execute ( m_sSQL ) ;
			return ( true );

		}




		/// <summary>
		/// Like Set会計Z, but with the caller's EOD_DIV and a fixed CORP_CODE of "1".
		/// </summary>
		private bool Set会計Z_その他(  string strSHOP_CODE 
			, string strTERM_ID 
			, string strEOD_DATE , string strEOD_NO 
			, int iEOD_DIV
			, int iCODE_1 , int iCODE_2
			, double lgDATA_1 , double lgDATA_2 , double lgDATA_3
			, string strA )
		{

			string strCORP_CODE = "1" ;
			string m_sSQL = "" ;

		
			clsStr clss = new clsStr () ;


			m_sSQL = "";
			m_sSQL += "insert into temp_TRAN_SEISAN_Z (CORP_CODE ,SHOP_CODE ,TERM_ID ,EOD_DATE ,EOD_NO ,EOD_DIV ,CODE_1, CODE_2, DATA_1 ,DATA_2 ,DATA_3, STR_A) ";
			m_sSQL += " values (";
			m_sSQL += strCORP_CODE;
			m_sSQL += "," + strSHOP_CODE;
			m_sSQL += "," + strTERM_ID;
			m_sSQL += "," + clss.StrDateTime ( strEOD_DATE )	;
			m_sSQL += "," + strEOD_NO;
			// EOD_DIV comes from the caller instead of being fixed at 9.
			m_sSQL += "," + iEOD_DIV.ToString();
			m_sSQL += "," + iCODE_1.ToString();
			m_sSQL += "," + iCODE_2.ToString();
			m_sSQL += "," + lgDATA_1.ToString();
			m_sSQL += "," + lgDATA_2.ToString();
			m_sSQL += "," + lgDATA_3.ToString();
			m_sSQL += "," + clss.StrChange(strA);
			m_sSQL += ")" ;

			GetDB().SQL_Execute ( m_sSQL ) ;
			return ( true );

		}




		/// <summary>
		/// Recreates every staging table with a fixed schema. The drops run first so that CREATE
		/// TABLE does not meet an existing table. Copy statements list their columns, so a column
		/// added to a source table must also be added here.
		/// </summary>
		public int proc_Exec_Seisan_Tenken_CreateTempTable ()
		{

			string m_sSQL = "" ;

			clsStr clss = new clsStr () ;
			string[,] testData ;
			testData = new string [50,100] ;


			// The drop results are ignored, so the creates below run whatever each drop reported.
			m_sSQL = "drop Table temp_TRAN_SEISAN_Z;";
			GetDB().SQL_Execute(m_sSQL);
			m_sSQL = "drop Table temp_TRAN_POS_TTL";
			GetDB().SQL_Execute(m_sSQL);
			m_sSQL = "drop Table temp_TRAN_POS_ITEM";
			GetDB().SQL_Execute(m_sSQL);
			m_sSQL = "drop Table temp_TRAN_POS_NEWARIBIKI";
			GetDB().SQL_Execute(m_sSQL);
			m_sSQL = "drop Table temp_TRAN_POS_KAIKEI";
			GetDB().SQL_Execute(m_sSQL);
			m_sSQL = "drop Table temp_TRAN_POS_GENKIN";
			GetDB().SQL_Execute(m_sSQL);
			m_sSQL = "drop Table temp_TRAN_POS_KINKEN ";
			GetDB().SQL_Execute(m_sSQL);

			m_sSQL = "";

			// The column order here is the order in which the final INSERT ... SELECT * copies
			// values into TRAN_SEISAN_Z.
			m_sSQL = m_sSQL + "CREATE TABLE temp_TRAN_SEISAN_Z (" + Environment.NewLine;
			m_sSQL = m_sSQL + "  SHOP_ID	 int" + Environment.NewLine;
			m_sSQL = m_sSQL + " ,TERM_ID" + "   int" + Environment.NewLine;
			m_sSQL = m_sSQL + " ,EOD_DATE	 Date" + Environment.NewLine;
			m_sSQL = m_sSQL + " ,EOD_NO" + "      int" + Environment.NewLine;
			m_sSQL = m_sSQL + " ,EOD_DIV " + "	 int" + Environment.NewLine;
			// Codes are text up to 20 characters. A till-plus-receipt key such as "0002000035"
			// uses 10 of them.
			m_sSQL = m_sSQL + " ,CODE_1" + "      nvarchar(20)" + Environment.NewLine;
			m_sSQL = m_sSQL + " ,CODE_2" + "      nvarchar(20)" + Environment.NewLine;
			m_sSQL = m_sSQL + " ,CODE_3" + "      nvarchar(20)" + Environment.NewLine;
			m_sSQL = m_sSQL + " ,STR_A" + "       nvarchar(100)" + Environment.NewLine;
			m_sSQL = m_sSQL + " ,STR_B" + "       nvarchar(100)" + Environment.NewLine;
			// DECIMAL is given no scale, so stored totals are whole numbers.
			m_sSQL = m_sSQL + " ,DATA_1" + "      DECIMAL" + Environment.NewLine;
			m_sSQL = m_sSQL + " ,DATA_2" + "      DECIMAL" + Environment.NewLine;
			m_sSQL = m_sSQL + " ,DATA_3" + "      DECIMAL" + Environment.NewLine;
			m_sSQL = m_sSQL + " ,DATA_4" + "      DECIMAL" + Environment.NewLine;
			m_sSQL = m_sSQL + " ,DATA_5" + "      DECIMAL" + Environment.NewLine;
			m_sSQL = m_sSQL + " ,DATA_6" + "      DECIMAL" + Environment.NewLine;
			m_sSQL = m_sSQL + " ,DATA_7" + "      DECIMAL" + Environment.NewLine;
			m_sSQL = m_sSQL + " ,DATA_8" + "      DECIMAL" + Environment.NewLine;
			m_sSQL = m_sSQL + " ,DATA_9" + "      DECIMAL" + Environment.NewLine;
			m_sSQL = m_sSQL + " ,DATA_10" + " 	 DECIMAL" + Environment.NewLine;
			m_sSQL = m_sSQL + " ,SEISAN_FLG" + "	    int" + Environment.NewLine;
			m_sSQL = m_sSQL + " ,TENKEN_FLG" + "	    int" + Environment.NewLine;
			m_sSQL = m_sSQL + " ,CREATE_DATE" + "	Date" + Environment.NewLine;
			m_sSQL = m_sSQL + " ,UPDATE_DATE" + "	Date" + Environment.NewLine;
			m_sSQL = m_sSQL + " )" + Environment.NewLine;

			GetDB().SQL_Execute(m_sSQL);
			
			m_sSQL = "";

			// The column list matches the insert into temp_TRAN_POS_TTL, with STAFF_CODE standing
			// in for the source's MAIN_STAFF_ID.
			m_sSQL = m_sSQL + " CREATE TABLE temp_TRAN_POS_TTL (" + Environment.NewLine;
			m_sSQL = m_sSQL + "   SHOP_ID	    	   "+ "	int 	 "						;
			m_sSQL = m_sSQL + "  ,TERM_ID		       "+ "	int 	 "						;
			m_sSQL = m_sSQL + "  ,EOD_DATE		   " + "	    Date 	 "					;
			m_sSQL = m_sSQL + "  ,EOD_NO	       "    + "	    int 	 "					;
			m_sSQL = m_sSQL + "  ,DEN_NO	       "    + "	    int 	 "					;
			m_sSQL = m_sSQL + "  ,KUBUN		       "+ "	    int 	 "						;
			m_sSQL = m_sSQL + "  ,POS_DATETIME		" + "    Date 	 "				;
			m_sSQL = m_sSQL + "  ,DELETE_FLG	   "	+ "		int 	 "						;
			m_sSQL = m_sSQL + "  ,MOTO_DEN_No		" + "    int 	 "				;
			m_sSQL = m_sSQL + "  ,YOYAKU_ID             int      ";
			m_sSQL = m_sSQL + "  ,USER_ID               int      ";
			m_sSQL = m_sSQL + "  ,USER_NAME             nvarchar(255)";
			m_sSQL = m_sSQL + "  ,USER_SHOP_ID		    int	 ";
			m_sSQL = m_sSQL + "  ,STAFF_CODE		    int ";
			m_sSQL = m_sSQL + "  ,MAIN_STAFF_NAME	    nvarchar(20) ";
			m_sSQL = m_sSQL + "  ,Item_GyouSu		    int 	 "						;
			m_sSQL = m_sSQL + "  ,Goukei_Kingaku_Komi   DECIMAL	 "					;
			m_sSQL = m_sSQL + "  ,Goukei_Kingaku_Nuki   DECIMAL	 "					;
			m_sSQL = m_sSQL + "  ,Goukei_Kingaku_Zei    DECIMAL	 "					;
			m_sSQL = m_sSQL + "  ,Newaribiki_Gaku	    DECIMAL	 "					;
			m_sSQL = m_sSQL + "  ,AZUKARI_Gaku		    DECIMAL	 "					;
			m_sSQL = m_sSQL + "  ,TURI			        DECIMAL	 "					;
			m_sSQL = m_sSQL + "  ,SYOHINKEN_TURI	    DECIMAL	 "					;
			m_sSQL = m_sSQL + "  ,PREPAID_ID            nvarchar(24) ";
			m_sSQL = m_sSQL + "  ,REGMINUS_FLG	        int  ";
			m_sSQL = m_sSQL + "  ,RYOSYUSYO_FLG	        int  ";
			m_sSQL = m_sSQL + "  ,HIURIAGE_FLG	        int  ";
			m_sSQL = m_sSQL + "  ,LINE_DELETE_ID	    int  ";
			m_sSQL = m_sSQL + "  ,LINE_DELETE_RIYU	    nvarchar(255) ";
			m_sSQL = m_sSQL + "  ,CREATE_DATE           Date ";
			m_sSQL = m_sSQL + "  ,CREATE_STAFF_ID       int ";
			m_sSQL = m_sSQL + "  ,UPDATE_DATE           Date ";
			m_sSQL = m_sSQL + "  ,UPDATE_STAFF_ID       int ";
			// Holds 1 for each copied row, and -1 after the sign flip for KUBUN 2 and 3.
			m_sSQL = m_sSQL + "  ,DUMMY_SURYO	        int  ";
			m_sSQL = m_sSQL + " )" + Environment.NewLine;

			GetDB().SQL_Execute(m_sSQL);

			m_sSQL = "";

			m_sSQL = m_sSQL + " CREATE TABLE temp_TRAN_POS_ITEM (" + Environment.NewLine;
			m_sSQL = m_sSQL + "   SHOP_ID		    INT 	"				;
			m_sSQL = m_sSQL + "  ,TERM_ID		    INT 	"				;
			m_sSQL = m_sSQL + "  ,EOD_DATE		    DATE	"				;
			m_sSQL = m_sSQL + "  ,EOD_NO		    INT 	"				;
			m_sSQL = m_sSQL + "  ,DEN_NO		    INT 	"				;
			m_sSQL = m_sSQL + "  ,LINE_NO		    INT 	"				;
			m_sSQL = m_sSQL + "  ,KUBUN			    INT 	"				;
			m_sSQL = m_sSQL + "  ,POS_DATETIME	    DATE	"				;
			m_sSQL = m_sSQL + "  ,LINE_DELETE_FLG	INT 	"				;
			m_sSQL = m_sSQL + "  ,DELETE_FLG		INT     "				;	
			m_sSQL = m_sSQL + "  ,BUMON_CODE		    INT 	"				;
			m_sSQL = m_sSQL + "  ,ITEM_CODE         NVARCHAR(255)   "				;	
			m_sSQL = m_sSQL + "  ,PLU_CODE		    NVARCHAR(24)    "				;
			m_sSQL = m_sSQL + "  ,PLU_NAME		    NVARCHAR(255)   "				;
			m_sSQL = m_sSQL + "  ,SURYO			    INT 	 "				;
			m_sSQL = m_sSQL + "  ,TANKA_KOMI	    DECIMAL	 "				;
			m_sSQL = m_sSQL + "  ,TANKA_NUKI	    DECIMAL	 "				;
			m_sSQL = m_sSQL + "  ,TANKA_ZEI		    DECIMAL	 "				;
			m_sSQL = m_sSQL + "  ,KINGAKU_KOMI	    DECIMAL	 "				;
			m_sSQL = m_sSQL + "  ,KINGAKU_NUKI	    DECIMAL	 "				;
			m_sSQL = m_sSQL + "  ,KINGAKU_ZEI	    DECIMAL	 "				;
			m_sSQL = m_sSQL + "  ,USER_ID	        INT  "				;
			m_sSQL = m_sSQL + "  ,LINE_DELETE_ID	INT  "				;
			m_sSQL = m_sSQL + "  ,LINE_DELETE_RIYU	NVARCHAR(255) "				;
			m_sSQL = m_sSQL + "  ,NEWARIBIKI_ID	    INT	 "				;
			m_sSQL = m_sSQL + "  ,NEWARIBIKI_GAKU	DECIMAL	 "				;
			m_sSQL = m_sSQL + "  ,NEWARIBIKI_NAME	NVARCHAR(255) "				;
			m_sSQL = m_sSQL + "  ,HIURIAGE_FLG	    INT  "				;
			m_sSQL = m_sSQL + "  ,BUMON_KUBUN	    INT  "				;
			m_sSQL = m_sSQL + "  ,RYOUKIN_MEMO	NVARCHAR(255) "				;
			m_sSQL = m_sSQL + "  ,CREATE_DATE       Date ";
			m_sSQL = m_sSQL + "  ,CREATE_STAFF_ID   int ";
			m_sSQL = m_sSQL + "  ,UPDATE_DATE       Date ";
			m_sSQL = m_sSQL + "  ,UPDATE_STAFF_ID   int ";
			m_sSQL = m_sSQL + "  ,DUMMY_SURYO	    int  ";
			m_sSQL = m_sSQL + " )" + Environment.NewLine;

			GetDB().SQL_Execute(m_sSQL);

			m_sSQL = "";
			m_sSQL = m_sSQL + " CREATE TABLE temp_TRAN_POS_NEWARIBIKI (" + Environment.NewLine;
			m_sSQL = m_sSQL + "   SHOP_ID		int 	 "	;
			m_sSQL = m_sSQL + "  ,TERM_ID		int 	 "	;
			m_sSQL = m_sSQL + "  ,EOD_DATE		Date	 "	;
			m_sSQL = m_sSQL + "  ,EOD_NO		int 	 "	;
			m_sSQL = m_sSQL + "  ,DEN_NO		int 	 "	;
			m_sSQL = m_sSQL + "  ,LINE_No		int 	 "	;
			m_sSQL = m_sSQL + "  ,KUBUN			int 	 "	;
			m_sSQL = m_sSQL + "  ,POS_DATETIME		    Date	 "	;
			m_sSQL = m_sSQL + "  ,DELETE_FLG		    int      "  ;	
			m_sSQL = m_sSQL + "  ,NEWARIBIKI_TYPE		int 	 "	;
			m_sSQL = m_sSQL + "  ,NEWARIBIKI_CODE		    int 	 "	;
			m_sSQL = m_sSQL + "  ,NEWARIBIKI_GAKU		DECIMAL	 "	;
			m_sSQL = m_sSQL + "  ,NEWARIBIKI_LINE_NO	int 	 "	;
			// Integer rate. 0 marks a fixed-amount discount in the code 41/61 split.
			m_sSQL = m_sSQL + "  ,WARIBIKI_RITSU		int 	 "	;
			m_sSQL = m_sSQL + "  ,HIURIAGE_FLG		    int 	 "	;
			m_sSQL = m_sSQL + "  ,CREATE_DATE       Date ";
			m_sSQL = m_sSQL + "  ,CREATE_STAFF_ID   int ";
			m_sSQL = m_sSQL + "  ,UPDATE_DATE       Date ";
			m_sSQL = m_sSQL + "  ,UPDATE_STAFF_ID   int ";
			m_sSQL = m_sSQL + "  ,DUMMY_SURYO	    int  ";
			m_sSQL = m_sSQL + " )" + Environment.NewLine;

			GetDB().SQL_Execute(m_sSQL);

			m_sSQL = "";

			m_sSQL = m_sSQL + " CREATE TABLE temp_TRAN_POS_KAIKEI (" + Environment.NewLine;
			m_sSQL = m_sSQL + "   SHOP_ID			int 		 "	;
			m_sSQL = m_sSQL + "  ,TERM_ID		    int 		 "	;
			m_sSQL = m_sSQL + "  ,EOD_DATE		    Date		 "	;
			m_sSQL = m_sSQL + "  ,EOD_NO			int 		 "	;
			m_sSQL = m_sSQL + "  ,DEN_NO			int 		 "	;
			m_sSQL = m_sSQL + "  ,LINE_NO			int 		 "	;
			m_sSQL = m_sSQL + "  ,KUBUN			    int 		 "	;
			m_sSQL = m_sSQL + "  ,POS_DATETIME		Date		 "	;
			m_sSQL = m_sSQL + "  ,DELETE_FLG		int          "  ;	
			m_sSQL = m_sSQL + "  ,KAIKEI_NAME		nvarchar(255) "	;
			m_sSQL = m_sSQL + "  ,KAIKEI_TYPE		int 		 "	;
			m_sSQL = m_sSQL + "  ,KAIKEI_ID		    int 		 "	;
			m_sSQL = m_sSQL + "  ,KAIKEI_QTY		int 		 "	;
			m_sSQL = m_sSQL + "  ,KAIKEI_AZUKARI	DECIMAL		 "	;
			m_sSQL = m_sSQL + "  ,KAIKEI_URIAGE		DECIMAL		 "	;
			m_sSQL = m_sSQL + "  ,GENKIN_TURI		DECIMAL		 "	;
			m_sSQL = m_sSQL + "  ,SYOHINKEN_TURI	DECIMAL		 "	;
			m_sSQL = m_sSQL + "  ,CARD_NUMBER		nvarchar(20) "	;
			m_sSQL = m_sSQL + "  ,CARD_NAME		    nvarchar(50) "	;
			m_sSQL = m_sSQL + "  ,MEMBER_ID		    nvarchar(18) "	;
			// A text column. The credit filters test it with <> ''.
			m_sSQL = m_sSQL + "  ,TOKUISAKI_CODE	    nvarchar(16) "	;
			m_sSQL = m_sSQL + "  ,TOKUISAKI_NAME	nvarchar(50) "	;
			m_sSQL = m_sSQL + "  ,COUPON_CODE		    nvarchar(30) "	;
			m_sSQL = m_sSQL + "  ,CARD_GAISYA_CODE	nvarchar(8) "	;
			m_sSQL = m_sSQL + "  ,HIURIAGE_FLG	    int  ";
			m_sSQL = m_sSQL + "  ,CREATE_DATE       Date ";
			m_sSQL = m_sSQL + "  ,CREATE_STAFF_ID   int ";
			m_sSQL = m_sSQL + "  ,UPDATE_DATE       Date ";
			m_sSQL = m_sSQL + "  ,UPDATE_STAFF_ID   int ";
			m_sSQL = m_sSQL + "  ,DUMMY_SURYO	    int  ";
			m_sSQL = m_sSQL + " )" + Environment.NewLine;

			GetDB().SQL_Execute(m_sSQL);

			m_sSQL = "";
 
			m_sSQL = m_sSQL + " CREATE TABLE temp_TRAN_POS_GENKIN (" + Environment.NewLine;
			m_sSQL = m_sSQL + " SHOP_ID             INT";
			m_sSQL = m_sSQL + ",TERM_ID             INT";
			m_sSQL = m_sSQL + ",EOD_DATE            DATE";
			m_sSQL = m_sSQL + ",EOD_NO              INT";
			m_sSQL = m_sSQL + ",DEN_NO              INT";
			m_sSQL = m_sSQL + ",KUBUN               INT";
			m_sSQL = m_sSQL + ",POS_DATETIME        DATE";
			m_sSQL = m_sSQL + ",RIYUU_CODE          INT";
			// Counts and amounts for each denomination, stored as whole numbers.
			m_sSQL = m_sSQL + ",NOTE10000_SURYO     numeric(18, 0)";
			m_sSQL = m_sSQL + ",NOTE10000_KINGAKU   numeric(18, 0)";
			m_sSQL = m_sSQL + ",NOTE5000_SURYO      numeric(18, 0)";
			m_sSQL = m_sSQL + ",NOTE5000_KINGAKU    numeric(18, 0)";
			m_sSQL = m_sSQL + ",NOTE2000_SURYO      numeric(18, 0)";
			m_sSQL = m_sSQL + ",NOTE2000_KINGAKU    numeric(18, 0)";
			m_sSQL = m_sSQL + ",NOTE1000_SURYO      numeric(18, 0)";
			m_sSQL = m_sSQL + ",NOTE1000_KINGAKU    numeric(18, 0)";
			m_sSQL = m_sSQL + ",COIN500_SURYO       numeric(18, 0)";
			m_sSQL = m_sSQL + ",COIN500_KINGAKU     numeric(18, 0)";
			m_sSQL = m_sSQL + ",COIN100_SURYO       numeric(18, 0)";
			m_sSQL = m_sSQL + ",COIN100_KINGAKU     numeric(18, 0)";
			m_sSQL = m_sSQL + ",COIN50_SURYO        numeric(18, 0)";
			m_sSQL = m_sSQL + ",COIN50_KINGAKU      numeric(18, 0)";
			m_sSQL = m_sSQL + ",COIN10_SURYO        numeric(18, 0)";
			m_sSQL = m_sSQL + ",COIN10_KINGAKU      numeric(18, 0)";
			m_sSQL = m_sSQL + ",COIN5_SURYO         numeric(18, 0)";
			m_sSQL = m_sSQL + ",COIN5_KINGAKU       numeric(18, 0)";
			m_sSQL = m_sSQL + ",COIN1_SURYO         numeric(18, 0)";
			m_sSQL = m_sSQL + ",COIN1_KINGAKU       numeric(18, 0)";
			m_sSQL = m_sSQL + ",RYOUGAE_KINSYU      numeric(18, 0)";
			m_sSQL = m_sSQL + ",KINGAKU             numeric(18, 0)";
			m_sSQL = m_sSQL + ",DUMMY_SURYO	        INT  ";
			m_sSQL = m_sSQL + " )" + Environment.NewLine;

			GetDB().SQL_Execute(m_sSQL);

			m_sSQL = "";

			m_sSQL = m_sSQL + " CREATE TABLE temp_TRAN_POS_KINKEN (" + Environment.NewLine;
			m_sSQL = m_sSQL + "   SHOP_ID			int 		 "	;
			m_sSQL = m_sSQL + "  ,TERM_ID		    int 		 "	;
			m_sSQL = m_sSQL + "  ,EOD_DATE		    Date		 "	;
			m_sSQL = m_sSQL + "  ,EOD_NO			int 		 "	;
			m_sSQL = m_sSQL + "  ,DEN_NO			int 		 "	;
			m_sSQL = m_sSQL + "  ,LINE_NO			int 		 "	;
			m_sSQL = m_sSQL + "  ,KUBUN			    int 		 "	;
			m_sSQL = m_sSQL + "  ,POS_DATETIME		Date		 "	;
			m_sSQL = m_sSQL + "  ,LINE_DELETE_FLG	int          "  ;	
			m_sSQL = m_sSQL + "  ,DELETE_FLG		int          "  ;	
			m_sSQL = m_sSQL + "  ,BUMON_CODE		int          "  ;	
			m_sSQL = m_sSQL + "  ,ITEM_CODE		    nvarchar(20) "	;
			m_sSQL = m_sSQL + "  ,KINKEN_CODE       nvarchar(20) "	;
			m_sSQL = m_sSQL + "  ,KINKEN_NAME       nvarchar(20) "	;
			m_sSQL = m_sSQL + "  ,SURYO		        int 		 "	;
			m_sSQL = m_sSQL + "  ,TANKA_KOMI	    DECIMAL		 "	;
			m_sSQL = m_sSQL + "  ,TANKA_NUKI		DECIMAL		 "	;
			m_sSQL = m_sSQL + "  ,TANKA_ZEI		    DECIMAL		 "	;
			m_sSQL = m_sSQL + "  ,KINGAKU_KOMI	    DECIMAL		 "	;
			m_sSQL = m_sSQL + "  ,KINGAKU_NUKI		DECIMAL		 "	;
			m_sSQL = m_sSQL + "  ,KINGAKU_ZEI		DECIMAL		 "	;
			m_sSQL = m_sSQL + "  ,HIURIAGE_FLG	    int  ";
			m_sSQL = m_sSQL + "  ,CREATE_DATE       Date ";
			m_sSQL = m_sSQL + "  ,CREATE_STAFF_ID   int ";
			m_sSQL = m_sSQL + "  ,UPDATE_DATE       Date ";
			m_sSQL = m_sSQL + "  ,UPDATE_STAFF_ID   int ";
			m_sSQL = m_sSQL + "  ,DUMMY_SURYO	    int  ";
			// The last column, matching its position in the voucher copy's column list.
			m_sSQL = m_sSQL + "  ,NYUKIN_KUBUN	    int  ";
			m_sSQL = m_sSQL + " )" + Environment.NewLine;

			GetDB().SQL_Execute(m_sSQL);

			// proc_Exec_Seisan_Tenken ignores this return value.
			return(0);

		}




		/// <summary>
		/// Shows progress while a long step runs. DoEvents lets the label repaint on the UI thread.
		/// A null label is skipped, so callers may pass null.
		/// </summary>
		private void SetInfoText(Label lbl, string text)
		{
			if (lbl == null)
			{
				return;
			}
			lbl.Text = text;
			// Update repaints the label at once. DoEvents also runs any other pending window
			// messages, so the form keeps responding between SQL steps.
			lbl.Update();
			Application.DoEvents();
		}




		/// <summary>
		/// Returns the discount name for a code, or "" when the master has no match.
		/// </summary>
		private string Get_NEWARIBIKI_NAME( string m_sCODE)
		{

			string strRet ;
			string m_sSQL ;
			
			strRet = "";
			// The code is appended unquoted, so it has to be numeric text, as held in CODE_2.
			m_sSQL = "select newaribiki_name from MST_POS_NEWARIBIKI Where NEWARIBIKI_CODE=" +m_sCODE;
			string[,] strWK = new string[9999,9];
			
			if ( GetDB().SQL_Select(m_sSQL,strWK) > 0)
			{
				// Only the first matching row is used.
				strRet = strWK[0,0];
			}

			return strRet;
			
		}

		/// <summary>
		/// Reads the item name from the line after the given line number, which is the line a
		/// discount line refers to. Returns "" when there is none.
		/// </summary>
		private string Get_ITEM_NAME(  string m_sDEN_No, string m_sLINE_No)
		{

			string strRet ;
			string m_sSQL ;
			
			strRet = "";
			m_sSQL = "select PLU_NAME from temp_TRAN_POS_ITEM Where DEN_No=" + m_sDEN_No + " and Line_No=" + m_sLINE_No + "+1";
			string[,] strWK = new string[9999,9];
			
			if ( GetDB().SQL_Select(m_sSQL,strWK) > 0)
			{
				strRet = strWK[0,0];
			}

			return strRet;
			
		}


		/// <summary>
		/// Sets STR_A to the department name for each distinct CODE_1 within one EOD_DIV. A failed
		/// update is logged, and the loop moves on.
		/// </summary>
		private void Set_Name_部門( string m_sDIV )
		{

			string m_sSQL = "";
			string[,] strWK = new string [999,9];
			int Wkcnt = 0;
			clsStr clss = new clsStr () ;

			m_sSQL = "";
			// distinct gives one lookup per code, even when the code appears on many hour rows.
			m_sSQL += " Select distinct ";
			m_sSQL += "   CODE_1 ";
			m_sSQL += " From temp_TRAN_SEISAN_Z ";
			m_sSQL += " Where ";
			m_sSQL += "   EOD_DIV=" + m_sDIV ;
			Wkcnt = GetDB().SQL_Select(m_sSQL,strWK);
			if ( Wkcnt <= 0 )
			{
				return;
			}

			string strNAME = "";
			for (int i=0;i<Wkcnt;i++)
			{
				// Get_部門名 reads from global.cMST, whose masters were loaded by Load_MST_ALL at the
				// start of proc_Exec_Seisan_Tenken.
				strNAME = global.cMST.Get_部門名 ( strWK [i,0] ) ;
	
				m_sSQL = "";
				m_sSQL += " Update temp_TRAN_SEISAN_Z ";
				m_sSQL += "  Set STR_A=" + clss.StrChange ( strNAME ) ;
				m_sSQL += " Where ";
				m_sSQL += "     EOD_DIV=" + m_sDIV ;
				// The update targets every row of this division with the code, so all hour rows of
				// one department get the same name.
				m_sSQL += " and CODE_1 =" + clss.StrChange ( strWK [i,0] ) ;
				if ( GetDB().SQL_Execute ( m_sSQL  )  == false )
				{
					// A failed update is logged together with its SQL text, and the loop goes on
					// to the next code.
					global.Set_Log ( "clsSeisan_Tenken", MethodBase.GetCurrentMethod().Name , " -->> SQL=" + m_sSQL) ;
				}
			}
		}

		/// <summary>
		/// Same as Set_Name_部門 but reads CODE_2 and writes STR_B, for divisions whose department
		/// code sits in CODE_2.
		/// </summary>
		private void Set_Name_部門B( string m_sDIV )
		{

			string m_sSQL = "";
			string[,] strWK = new string [999,9];
			int Wkcnt = 0;
			clsStr clss = new clsStr () ;

			m_sSQL = "";
			m_sSQL += " Select distinct ";
			m_sSQL += "   CODE_2 ";
			m_sSQL += " From temp_TRAN_SEISAN_Z ";
			m_sSQL += " Where ";
			m_sSQL += "   EOD_DIV=" + m_sDIV ;
			Wkcnt = GetDB().SQL_Select(m_sSQL,strWK);
			if ( Wkcnt <= 0 )
			{
				return;
			}

			string strNAME = "";
			for (int i=0;i<Wkcnt;i++)
			{
				strNAME = global.cMST.Get_部門名 ( strWK [i,0] ) ;
	
				m_sSQL = "";
				m_sSQL += " Update temp_TRAN_SEISAN_Z ";
				m_sSQL += "  Set STR_B=" + clss.StrChange ( strNAME ) ;
				m_sSQL += " Where ";
				m_sSQL += "     EOD_DIV=" + m_sDIV ;
				// Matches on CODE_2, where EOD_DIV 28 keeps its department code.
				m_sSQL += " and CODE_2 =" + clss.StrChange ( strWK [i,0] ) ;
				if ( GetDB().SQL_Execute ( m_sSQL  )  == false )
				{
					global.Set_Log ( "clsSeisan_Tenken", MethodBase.GetCurrentMethod().Name , " -->> SQL=" + m_sSQL) ;
				}
			}
		}

		/// <summary>
		/// Sets STR_A to the item name for each distinct CODE_1 within one EOD_DIV.
		/// </summary>
		private void Set_Name_商品名( string m_sDIV )
		{

			string m_sSQL = "";
			string[,] strWK = new string [999,9];
			int Wkcnt = 0;
			clsStr clss = new clsStr () ;

			m_sSQL = "";
			m_sSQL += " Select distinct ";
			m_sSQL += "   CODE_1 ";
			m_sSQL += " From temp_TRAN_SEISAN_Z ";
			m_sSQL += " Where ";
			m_sSQL += "   EOD_DIV=" + m_sDIV ;
			Wkcnt = GetDB().SQL_Select(m_sSQL,strWK);
			if ( Wkcnt <= 0 )
			{
				return;
			}

			string strNAME = "";
			for (int i=0;i<Wkcnt;i++)
			{
				// Item name for each code. For EOD_DIV 28 this fills STR_A, while Set_Name_部門B
				// fills STR_B.
				strNAME = global.cMST.Get_商品名 ( strWK [i,0] ) ;
	
				m_sSQL = "";
				m_sSQL += " Update temp_TRAN_SEISAN_Z ";
				m_sSQL += "  Set STR_A=" + clss.StrChange ( strNAME ) ;
				m_sSQL += " Where ";
				m_sSQL += "     EOD_DIV=" + m_sDIV ;
				m_sSQL += " and CODE_1 =" + clss.StrChange ( strWK [i,0] ) ;
				if ( GetDB().SQL_Execute ( m_sSQL  )  == false )
				{
					global.Set_Log ( "clsSeisan_Tenken", MethodBase.GetCurrentMethod().Name , " -->> SQL=" + m_sSQL) ;
				}
			}
		}
		/// <summary>
		/// Sets STR_A to the staff name for each distinct CODE_1 within one EOD_DIV.
		/// </summary>
		private void Set_Name_スタッフ名( string m_sDIV )
		{

			string m_sSQL = "";
			string[,] strWK = new string [999,9];
			int Wkcnt = 0;
			clsStr clss = new clsStr () ;


			//担当者
			m_sSQL = "";
			m_sSQL += " Select distinct ";
			m_sSQL += "   CODE_1 ";
			m_sSQL += " From temp_TRAN_SEISAN_Z ";
			m_sSQL += " Where ";
			m_sSQL += "   EOD_DIV=" + m_sDIV ;
			Wkcnt = GetDB().SQL_Select(m_sSQL,strWK);
			if ( Wkcnt <= 0 )
			{
				return;
			}

			string strNAME = "";
			for (int i=0;i<Wkcnt;i++)
			{
				// The staff code is the STAFF_CODE copied from MAIN_STAFF_ID.
				strNAME = global.cMST.Get_STAFF_Name ( strWK [i,0] ) ;
	
				m_sSQL = "";
				m_sSQL += " Update temp_TRAN_SEISAN_Z ";
				m_sSQL += "  Set STR_A=" + clss.StrChange ( strNAME ) ;
				m_sSQL += " Where ";
				m_sSQL += "     EOD_DIV=" + m_sDIV ;
				m_sSQL += " and CODE_1 =" + clss.StrChange ( strWK [i,0] ) ;
				if ( GetDB().SQL_Execute ( m_sSQL  )  == false )
				{
					global.Set_Log ( "clsSeisan_Tenken", MethodBase.GetCurrentMethod().Name , " -->> SQL=" + m_sSQL) ;
				}
			}

		}

		/// <summary>
		/// Sets STR_B to the staff name from CODE_3, as used by the receipt lists EOD_DIV 22–26.
		/// </summary>
		private void Set_Name_スタッフ名B( string m_sDIV )
		{

			string m_sSQL = "";
			string[,] strWK = new string [999,9];
			int Wkcnt = 0;
			clsStr clss = new clsStr () ;


			//担当者
			m_sSQL = "";
			m_sSQL += " Select distinct ";
			m_sSQL += "   CODE_3 ";
			m_sSQL += " From temp_TRAN_SEISAN_Z ";
			m_sSQL += " Where ";
			m_sSQL += "   EOD_DIV=" + m_sDIV ;
			Wkcnt = GetDB().SQL_Select(m_sSQL,strWK);
			if ( Wkcnt <= 0 )
			{
				return;
			}

			string strNAME = "";
			for (int i=0;i<Wkcnt;i++)
			{
				strNAME = global.cMST.Get_STAFF_Name ( strWK [i,0] ) ;
	
				m_sSQL = "";
				m_sSQL += " Update temp_TRAN_SEISAN_Z ";
				m_sSQL += "  Set STR_B=" + clss.StrChange ( strNAME ) ;
				m_sSQL += " Where ";
				m_sSQL += "     EOD_DIV=" + m_sDIV ;
				// CODE_3 holds the staff code on the receipt lists.
				m_sSQL += " and CODE_3 =" + clss.StrChange ( strWK [i,0] ) ;
				if ( GetDB().SQL_Execute ( m_sSQL  )  == false )
				{
					global.Set_Log ( "clsSeisan_Tenken", MethodBase.GetCurrentMethod().Name , " -->> SQL=" + m_sSQL) ;
				}
			}

		}

		/// <summary>
		/// Names the discount rows of one detail list (EOD_DIV plus CODE_1) from the discount code
		/// in CODE_2.
		/// </summary>
		private void Set_Name_値引割引( string m_sDIV , string m_sCODE_1 )
		{

			string m_sSQL = "";
			string[,] strWK = new string [999,9];
			int Wkcnt = 0;
			clsStr clss = new clsStr () ;


			//値引
			m_sSQL = "";
			m_sSQL += " Select distinct ";
			m_sSQL += "   CODE_2 ";
			m_sSQL += " From temp_TRAN_SEISAN_Z ";
			m_sSQL += " Where ";
			m_sSQL += "      EOD_DIV=" + m_sDIV ;
			// Limits the lookup to one detail list within EOD_DIV 9, such as CODE_1 810.
			m_sSQL += "  and CODE_1 =" + clss.StrChange ( m_sCODE_1 ) ;
			Wkcnt = GetDB().SQL_Select(m_sSQL,strWK);
			if ( Wkcnt <= 0 )
			{
				return;
			}

			string strNAME = "";
			for (int i=0;i<Wkcnt;i++)
			{
				strNAME = global.cMST.Get_値割引名 ( strWK [i,0] ) ;
	
				m_sSQL = "";
				m_sSQL += " Update temp_TRAN_SEISAN_Z ";
				m_sSQL += "  Set STR_A=" + clss.StrChange ( strNAME ) ;
				m_sSQL += " Where ";
				m_sSQL += "     EOD_DIV=" + m_sDIV ;
				m_sSQL += " and CODE_1 =" + clss.StrChange ( m_sCODE_1 ) ;
				m_sSQL += " and CODE_2 =" + clss.StrChange ( strWK [i,0] ) ;
				if ( GetDB().SQL_Execute ( m_sSQL  )  == false )
				{
					global.Set_Log ( "clsSeisan_Tenken", MethodBase.GetCurrentMethod().Name , " -->> SQL=" + m_sSQL) ;
				}
			}
		}

		/// <summary>
		/// Labels card rows with the card number and payment kind. CODE_3 "1" gives "現" and "2"
		/// gives "ｸﾚ"; any other value keeps the label from the previous row.
		/// </summary>
		private void Set_Name_NPDカード番号入金( string m_sDIV , string m_sCODE_1 )
		{

			string m_sSQL = "";
			string[,] strWK = new string [999,9];
			int Wkcnt = 0;
			clsStr clss = new clsStr () ;


			//Pカード番号
			m_sSQL = "";
			m_sSQL += " Select distinct ";
			m_sSQL += "   CODE_2 ";
			m_sSQL += "  ,CODE_3 ";
			m_sSQL += " From temp_TRAN_SEISAN_Z ";
			m_sSQL += " Where ";
			m_sSQL += "      EOD_DIV=" + m_sDIV ;
			m_sSQL += "  and CODE_1 =" + clss.StrChange ( m_sCODE_1 ) ;
			Wkcnt = GetDB().SQL_Select(m_sSQL,strWK);
			if ( Wkcnt <= 0 )
			{
				return;
			}

			string strNAME = "";
			string strKNAME = "";
			for (int i=0;i<Wkcnt;i++)
			{
				strNAME = strWK [i,0] ;
				// Numbers longer than 10 characters lose their first 4 characters.
				if ( strNAME.Length > 10 )
				{
					// For example, a 16-character number keeps its last 12 characters.
					strNAME = strNAME.Substring(4);
				}
				if ( strWK [i,1] == "1" )
				{
					strKNAME = "現" ;
				}
				if ( strWK [i,1] == "2" )
				{
					strKNAME = "ｸﾚ" ;
				}

				// The label is the number, a space, then the payment kind, as in "12345678 現".
				strNAME = strNAME + " " + strKNAME;

				m_sSQL = "";
				m_sSQL += " Update temp_TRAN_SEISAN_Z ";
				m_sSQL += "  Set STR_A=" + clss.StrChange ( strNAME ) ;
				m_sSQL += " Where ";
				m_sSQL += "     EOD_DIV=" + m_sDIV ;
				m_sSQL += " and CODE_1 =" + clss.StrChange ( m_sCODE_1 ) ;
				m_sSQL += " and CODE_2 =" + clss.StrChange ( strWK [i,0] ) ;
				m_sSQL += " and CODE_3 =" + clss.StrChange ( strWK [i,1] ) ;
				if ( GetDB().SQL_Execute ( m_sSQL  )  == false )
				{
					global.Set_Log ( "clsSeisan_Tenken", MethodBase.GetCurrentMethod().Name , " -->> SQL=" + m_sSQL) ;
				}
			}
		}

		/// <summary>
		/// Card-number rows use the number itself as the label.
		/// </summary>
		private void Set_Name_Pカード番号( string m_sDIV , string m_sCODE_1 )
		{

			string m_sSQL = "";
			string[,] strWK = new string [999,9];
			int Wkcnt = 0;
			clsStr clss = new clsStr () ;


			//Pカード番号
			m_sSQL = "";
			m_sSQL += " Select distinct ";
			m_sSQL += "   CODE_2 ";
			m_sSQL += " From temp_TRAN_SEISAN_Z ";
			m_sSQL += " Where ";
			m_sSQL += "      EOD_DIV=" + m_sDIV ;
			m_sSQL += "  and CODE_1 =" + clss.StrChange ( m_sCODE_1 ) ;
			Wkcnt = GetDB().SQL_Select(m_sSQL,strWK);
			if ( Wkcnt <= 0 )
			{
				return;
			}

			string strNAME = "";
			for (int i=0;i<Wkcnt;i++)
			{
				// There is no master lookup, so the card number serves as its own label.
				strNAME = strWK [i,0] ;
	
				m_sSQL = "";
				m_sSQL += " Update temp_TRAN_SEISAN_Z ";
				m_sSQL += "  Set STR_A=" + clss.StrChange ( strNAME ) ;
				m_sSQL += " Where ";
				m_sSQL += "     EOD_DIV=" + m_sDIV ;
				m_sSQL += " and CODE_1 =" + clss.StrChange ( m_sCODE_1 ) ;
				m_sSQL += " and CODE_2 =" + clss.StrChange ( strWK [i,0] ) ;
				if ( GetDB().SQL_Execute ( m_sSQL  )  == false )
				{
					global.Set_Log ( "clsSeisan_Tenken", MethodBase.GetCurrentMethod().Name , " -->> SQL=" + m_sSQL) ;
				}
			}
		}

		/// <summary>
		/// Voucher label: the name in half-width characters, padded or cut to 10 bytes, then the
		/// payment kind. CODE_3 "1" gives "現", "2" gives "ｸﾚ" and "3" gives "掛".
		/// </summary>
		private void Set_Name_金券名( string m_sDIV , string m_sCODE_1 )
		{

			string m_sSQL = "";
			string[,] strWK = new string [999,9];
			int Wkcnt = 0;
			clsStr clss = new clsStr () ;


			//金券名
			m_sSQL = "";
			m_sSQL += " Select distinct ";
			m_sSQL += "   CODE_2 ";
			m_sSQL += "  ,CODE_3 ";
			m_sSQL += " From temp_TRAN_SEISAN_Z ";
			m_sSQL += " Where ";
			m_sSQL += "      EOD_DIV=" + m_sDIV ;
			m_sSQL += "  and CODE_1 =" + clss.StrChange ( m_sCODE_1 ) ;
			Wkcnt = GetDB().SQL_Select(m_sSQL,strWK);
			if ( Wkcnt <= 0 )
			{
				return;
			}

		string strNAME = "";
		string int_buf2 = "";
		for (int i=0;i<Wkcnt;i++)
		{
			// Returns the voucher name, or the code itself when MST_POS_KINKEN has no match.
			int_buf2 = Get_金券名(strWK [i,0]);
			// The name is converted to half-width characters and then passed to Hidariyose with a
			// width of 10.
			string s = clss.ToHankaku(int_buf2);

			s = clss.Hidariyose(s,10);

			// The byte check keeps double-byte names inside the 10-byte print width.
			if (clss.LenByte(s) > 10 )
			{
				s = clss.LeftB(s,10);
			}
			int_buf2 = s;
			// strNAME is declared outside the loop, so a CODE_3 other than 1, 2 or 3 reuses the
			// previous row's kind, or "" on the first row.
			if ( strWK [i,1] == "1" )
			{
				strNAME = "現" ;
			}
			if ( strWK [i,1] == "2" )
			{
				strNAME = "ｸﾚ" ;
			}
			if ( strWK [i,1] == "3" )
			{
				strNAME = "掛" ;
			}

			// For example, a 10-byte name, a space and "現".
			int_buf2 = int_buf2 + " " + strNAME;

			m_sSQL = "";
			m_sSQL += " Update temp_TRAN_SEISAN_Z ";
			m_sSQL += "  Set STR_A=" + clss.StrChange ( int_buf2 ) ;
			m_sSQL += " Where ";
			m_sSQL += "     EOD_DIV=" + m_sDIV ;
			m_sSQL += " and CODE_1 =" + clss.StrChange ( m_sCODE_1 ) ;
			m_sSQL += " and CODE_2 =" + clss.StrChange ( strWK [i,0] ) ;
			// Each pair of item code and payment kind gets its own label.
			m_sSQL += " and CODE_3 =" + clss.StrChange ( strWK [i,1] ) ;
			if ( GetDB().SQL_Execute ( m_sSQL  )  == false )
			{
				global.Set_Log ( "clsSeisan_Tenken", MethodBase.GetCurrentMethod().Name , " -->> SQL=" + m_sSQL) ;
			}
		}
		}

		/// <summary>
		/// Names credit-customer rows from MST_TOKUISAKI, falling back to the code when there is no
		/// match.
		/// </summary>
		private void Set_Name_掛先名( string m_sDIV , string m_sCODE_1 )
		{
			string m_sSQL = "";
			string[,] strWK = new string [999,9];
			int Wkcnt = 0;
			clsStr clss = new clsStr () ;


			//掛先名
			m_sSQL = "";
			m_sSQL += " Select distinct ";
			m_sSQL += "   CODE_2 ";
			m_sSQL += "  ,CODE_3 ";
			m_sSQL += " From temp_TRAN_SEISAN_Z ";
			m_sSQL += " Where ";
			m_sSQL += "      EOD_DIV=" + m_sDIV ;
			m_sSQL += "  and CODE_1 =" + clss.StrChange ( m_sCODE_1 ) ;
			Wkcnt = GetDB().SQL_Select(m_sSQL,strWK);
			if ( Wkcnt <= 0 )
			{
				return;
			}

			string strNAME = "";
			for (int i=0;i<Wkcnt;i++)
			{
				// Looks up the name for the CODE_2 value through Get_掛先名.
				strNAME = Get_掛先名(strWK [i,0]);
				m_sSQL = "";
				m_sSQL += " Update temp_TRAN_SEISAN_Z ";
				m_sSQL += "  Set STR_A=" + clss.StrChange ( strNAME ) ;
				m_sSQL += " Where ";
				m_sSQL += "     EOD_DIV=" + m_sDIV ;
				m_sSQL += " and CODE_1 =" + clss.StrChange ( m_sCODE_1 ) ;
				// There is no CODE_3 condition, so every payment kind for one customer gets the
				// same label.
				m_sSQL += " and CODE_2 =" + clss.StrChange ( strWK [i,0] ) ;
				if ( GetDB().SQL_Execute ( m_sSQL  )  == false )
				{
					global.Set_Log ( "clsSeisan_Tenken", MethodBase.GetCurrentMethod().Name , " -->> SQL=" + m_sSQL) ;
				}
			}
		}
				
		/// <summary>
		/// Names pass rows in the same 10-byte-plus-kind format as vouchers.
		/// </summary>
		private void Set_Name_定期名( string m_sDIV , string m_sCODE_1 )
		{

			string m_sSQL = "";
			string[,] strWK = new string [999,9];
			int Wkcnt = 0;
			clsStr clss = new clsStr () ;


			//定期
			m_sSQL = "";
			m_sSQL += " Select distinct ";
			m_sSQL += "   CODE_2 ";
			m_sSQL += "  ,CODE_3 ";
			m_sSQL += " From temp_TRAN_SEISAN_Z ";
			m_sSQL += " Where ";
			m_sSQL += "      EOD_DIV=" + m_sDIV ;
			m_sSQL += "  and CODE_1 =" + clss.StrChange ( m_sCODE_1 ) ;
			Wkcnt = GetDB().SQL_Select(m_sSQL,strWK);
			if ( Wkcnt <= 0 )
			{
				return;
			}

			string strNAME = "";
			string int_buf2 = "";
			for (int i=0;i<Wkcnt;i++)
			{

				// Same shaping as the voucher labels: half-width, 10-byte width, then the payment
				// kind.
				int_buf2 = Get_定期名(strWK [i,0]);
				string s = clss.ToHankaku(int_buf2);

				s = clss.Hidariyose(s,10);

				if (clss.LenByte(s) > 10 )
				{
					s = clss.LeftB(s,10);
				}
				int_buf2 = s;
				if ( strWK [i,1] == "1" )
				{
					strNAME = "現" ;
				}
				if ( strWK [i,1] == "2" )
				{
					strNAME = "ｸﾚ" ;
				}
				if ( strWK [i,1] == "3" )
				{
					strNAME = "掛" ;
				}

				int_buf2 = int_buf2 + " " + strNAME;

				m_sSQL = "";
				m_sSQL += " Update temp_TRAN_SEISAN_Z ";
				m_sSQL += "  Set STR_A=" + clss.StrChange ( int_buf2 ) ;
				m_sSQL += " Where ";
				m_sSQL += "     EOD_DIV=" + m_sDIV ;
				m_sSQL += " and CODE_1 =" + clss.StrChange ( m_sCODE_1 ) ;
				m_sSQL += " and CODE_2 =" + clss.StrChange ( strWK [i,0] ) ;
				m_sSQL += " and CODE_3 =" + clss.StrChange ( strWK [i,1] ) ;
				if ( GetDB().SQL_Execute ( m_sSQL  )  == false )
				{
					global.Set_Log ( "clsSeisan_Tenken", MethodBase.GetCurrentMethod().Name , " -->> SQL=" + m_sSQL) ;
				}
			}
		}
		
		/// <summary>
		/// Names goods and service rows from the item and department masters. CODE_3 holds the
		/// department class.
		/// </summary>
		private void Set_Name_物販サービス名( string m_sDIV , string m_sCODE_1 )
		{

			string m_sSQL = "";
			string[,] strWK = new string [999,9];
			int Wkcnt = 0;
			clsStr clss = new clsStr () ;

			//共通精算区分
			m_sSQL = "";
			m_sSQL += " Select distinct ";
			m_sSQL += "   CODE_2 ";
			m_sSQL += "  ,CODE_3 ";
			m_sSQL += " From temp_TRAN_SEISAN_Z ";
			m_sSQL += " Where ";
			m_sSQL += "      EOD_DIV=" + m_sDIV ;
			m_sSQL += "  and CODE_1 =" + clss.StrChange ( m_sCODE_1 ) ;
			Wkcnt = GetDB().SQL_Select(m_sSQL,strWK);
			if ( Wkcnt <= 0 )
			{
				return;
			}

			string strNAME = "";
			for (int i=0;i<Wkcnt;i++)
			{
				// CODE_2 is the item code and CODE_3 the department class.
				strNAME = Get_商品_サービス名 ( strWK [i,0] , strWK [i,1]) ;
	
				m_sSQL = "";
				m_sSQL += " Update temp_TRAN_SEISAN_Z ";
				m_sSQL += "  Set STR_A=" + clss.StrChange ( strNAME ) ;
				m_sSQL += " Where ";
				m_sSQL += "     EOD_DIV=" + m_sDIV ;
				m_sSQL += " and CODE_1 =" + clss.StrChange ( m_sCODE_1 ) ;
				// Rows are matched on CODE_2 only.
				m_sSQL += " and CODE_2 =" + clss.StrChange ( strWK [i,0] ) ;
				if ( GetDB().SQL_Execute ( m_sSQL  )  == false )
				{
					global.Set_Log ( "clsSeisan_Tenken", MethodBase.GetCurrentMethod().Name , " -->> SQL=" + m_sSQL) ;
				}
			}
		}

		/// <summary>
		/// Returns the item name for a code within a department class, or the code itself when
		/// nothing matches.
		/// </summary>
		private string Get_商品_サービス名( string m_sITEM_CD , string m_s部門区分CD )
		{
			
			string strRet ;
			string m_sSQL ;
			strRet = "";

			clsStr clss = new clsStr () ;


			m_sSQL = "";
			m_sSQL += "  SELECT  ";
			m_sSQL += "     M_ITEM.ITEM_CODE ";
			m_sSQL += "    ,M_ITEM.PLU_CODE ";
			m_sSQL += "    ,M_ITEM.PLU_NAME ";
			m_sSQL += "    ,M_BUMON.BUMON_KUBUN ";
			// Joins items to departments within the same shop, and the department class comes from
			// the department master.
			m_sSQL += "  FROM MST_POS_ITEM AS M_ITEM INNER JOIN MST_POS_BUMON AS M_BUMON ON (M_BUMON.SHOP_ID = M_ITEM.SHOP_ID) AND (M_ITEM.BUMON_CODE = M_BUMON.BUMON_CODE)  "; 
			m_sSQL += "  WHERE ";
			// Both values are appended unquoted, so the codes passed in have to be numeric text.
			m_sSQL += "       M_ITEM.ITEM_CODE   =" + m_sITEM_CD ;
			m_sSQL += "   AND M_BUMON.BUMON_KUBUN=" + m_s部門区分CD ;

			string[,] strWK = new string[999,9];

			if ( GetDB().SQL_Select(m_sSQL,strWK) <= 0)
			{
				// When nothing matches, the code itself becomes the label.
				strRet = m_sITEM_CD;
			}
			else{
				strRet = strWK [0,2];	//--コードを名称に修正
			}
			
			return strRet;
		}

		/// <summary>
		/// Returns the voucher name, or the code itself when it is not in the master.
		/// </summary>
		private string Get_金券名( string m_s金券CD )
		{
			
			string strRet ;
			string m_sSQL ;
			strRet = "";

			clsStr clss = new clsStr () ;


			m_sSQL = "";
			m_sSQL += "  SELECT ";
			m_sSQL += "     KINKEN_CODE";
			m_sSQL += "    ,KINKEN_NAME";
			m_sSQL += "  FROM  MST_POS_KINKEN ";
			m_sSQL += "  WHERE ";
			// KINKEN_CODE is compared unquoted, so the code has to be numeric text.
			m_sSQL += "     KINKEN_CODE=" + m_s金券CD;

			string[,] strWK = new string[999,9];

			if ( GetDB().SQL_Select(m_sSQL,strWK) <= 0)
			{
				strRet = m_s金券CD;
			}
			else{
				strRet = strWK [0,1];	//--コードを名称に修正
			}
			
			return strRet;
		}

		/// <summary>
		/// Returns the credit customer's name from MST_TOKUISAKI, or the code itself when no row
		/// matches.
		/// </summary>
		private string Get_掛先名( string m_s掛先CD )
		{
			
			string strRet ;
			string m_sSQL ;
			strRet = "";

			clsStr clss = new clsStr () ;


			m_sSQL = "";
			m_sSQL += "  SELECT ";
			m_sSQL += "     TOKUISAKI_CODE";
			m_sSQL += "    ,TOKUISAKI_NAME";
			m_sSQL += "  FROM  MST_TOKUISAKI ";
			m_sSQL += "  WHERE ";
			// The code is appended unquoted, so it has to be numeric text.
			m_sSQL += "     TOKUISAKI_CODE=" + m_s掛先CD;

			string[,] strWK = new string[999,9];

			if ( GetDB().SQL_Select(m_sSQL,strWK) <= 0)
			{
				strRet = m_s掛先CD;
			}
			else{
				strRet = strWK [0,1];	//--コードを名称に修正
			}
			
			return strRet;
		}

		/// <summary>
		/// Returns the pass name, or the code itself when it is not in the master.
		/// </summary>
		private string Get_定期名( string m_s定期CD )
		{
			
			string strRet ;
			string m_sSQL ;
			strRet = "";

			clsStr clss = new clsStr () ;


			m_sSQL = "";
			m_sSQL += "  SELECT ";
			m_sSQL += "     TEIKI_CODE";
			m_sSQL += "    ,TEIKI_NAME";
			m_sSQL += "  FROM  MST_POS_TEIKI ";
			m_sSQL += "  WHERE ";
			// The code is appended unquoted. The name comes from column 1 of the first matching
			// row.
			m_sSQL += "     TEIKI_CODE=" + m_s定期CD;

			string[,] strWK = new string[999,9];

			if ( GetDB().SQL_Select(m_sSQL,strWK) <= 0)
			{
				strRet = m_s定期CD;
			}
			else{
				strRet = strWK [0,1];	//--コードを名称に修正
			}
			
			return strRet;
		}

		/// <summary>
		/// Names parking fee-part rows. An unknown part shows "駐車料全般".
		/// </summary>
		private void Set_Name_駐車料金パーツ名( string m_sDIV , string m_sCODE_1 )
		{

			string m_sSQL = "";
			string[,] strWK = new string [999,9];
			int Wkcnt = 0;
			clsStr clss = new clsStr () ;


			//駐車料金パーツ
			m_sSQL = "";
			m_sSQL += " Select distinct ";
			m_sSQL += "   CODE_2 ";
			m_sSQL += " From temp_TRAN_SEISAN_Z ";
			m_sSQL += " Where ";
			m_sSQL += "      EOD_DIV=" + m_sDIV ;
			m_sSQL += "  and CODE_1 =" + clss.StrChange ( m_sCODE_1 ) ;
			Wkcnt = GetDB().SQL_Select(m_sSQL,strWK);
			if ( Wkcnt <= 0 )
			{
				return;
			}

			string strNAME = "";
			for (int i=0;i<Wkcnt;i++)
			{
				// Part names come from MST_PARK_RYOUKIN_PARTS through Get_料金パーツ名.
				strNAME = Get_料金パーツ名(strWK [i,0]);
	
				m_sSQL = "";
				m_sSQL += " Update temp_TRAN_SEISAN_Z ";
				m_sSQL += "  Set STR_A=" + clss.StrChange ( strNAME ) ;
				m_sSQL += " Where ";
				m_sSQL += "     EOD_DIV=" + m_sDIV ;
				m_sSQL += " and CODE_1 =" + clss.StrChange ( m_sCODE_1 ) ;
				m_sSQL += " and CODE_2 =" + clss.StrChange ( strWK [i,0] ) ;
				if ( GetDB().SQL_Execute ( m_sSQL  )  == false )
				{
					global.Set_Log ( "clsSeisan_Tenken", MethodBase.GetCurrentMethod().Name , " -->> SQL=" + m_sSQL) ;
				}
			}
		}
		
		/// <summary>
		/// Names parking fee-type rows. An unknown type shows "駐車料全般".
		/// </summary>
		private void Set_Name_駐車料金タイプ名( string m_sDIV , string m_sCODE_1 )
		{

			string m_sSQL = "";
			string[,] strWK = new string [999,9];
			int Wkcnt = 0;
			clsStr clss = new clsStr () ;


			//駐車料金タイプ
			m_sSQL = "";
			m_sSQL += " Select distinct ";
			m_sSQL += "   CODE_2 ";
			m_sSQL += " From temp_TRAN_SEISAN_Z ";
			m_sSQL += " Where ";
			m_sSQL += "      EOD_DIV=" + m_sDIV ;
			m_sSQL += "  and CODE_1 =" + clss.StrChange ( m_sCODE_1 ) ;
			Wkcnt = GetDB().SQL_Select(m_sSQL,strWK);
			if ( Wkcnt <= 0 )
			{
				return;
			}

			string strNAME = "";
			for (int i=0;i<Wkcnt;i++)
			{
				strNAME = strWK [i,0];
				// Type names come from MST_PARK_RYOUKIN through Get_料金タイプ名.
				strNAME = Get_料金タイプ名(strNAME);

				m_sSQL = "";
				m_sSQL += " Update temp_TRAN_SEISAN_Z ";
				m_sSQL += "  Set STR_A=" + clss.StrChange ( strNAME ) ;
				m_sSQL += " Where ";
				m_sSQL += "     EOD_DIV=" + m_sDIV ;
				m_sSQL += " and CODE_1 =" + clss.StrChange ( m_sCODE_1 ) ;
				m_sSQL += " and CODE_2 =" + clss.StrChange ( strWK [i,0] ) ;
				if ( GetDB().SQL_Execute ( m_sSQL  )  == false )
				{
					global.Set_Log ( "clsSeisan_Tenken", MethodBase.GetCurrentMethod().Name , " -->> SQL=" + m_sSQL) ;
				}
			}
		}

		/// <summary>
		/// Returns the parking fee name for a code, or "駐車料全般" when MST_PARK_RYOUKIN has no row for
		/// it.
		/// </summary>
		private string Get_料金タイプ名 ( string m_sCD)
		{
			
			string strRet ;
			string m_sSQL ;
			
			strRet = "";

			clsStr clss = new clsStr () ;


			m_sSQL = "select RYOUKIN_NAME from MST_PARK_RYOUKIN where RYOUKIN_CODE=" + m_sCD;
			// Only row 0 of this small buffer is read.
			string[,] strWK = new string[9,9];
			
			if ( GetDB().SQL_Select(m_sSQL,strWK) <= 0)
			{
				strRet = "駐車料全般";
			}
			else{
				strRet = strWK[0,0];
			}
			
			return strRet;
		}

		/// <summary>
		/// Returns the parking part name for a part number, or "駐車料全般" when there is none.
		/// </summary>
		private string Get_料金パーツ名 ( string m_sCD)
		{
			
			string strRet ;
			string m_sSQL ;
			
			strRet = "";

			clsStr clss = new clsStr () ;


			m_sSQL = "select PARTS_NAME from MST_PARK_RYOUKIN_PARTS where PARTS_NO=" + m_sCD;
			string[,] strWK = new string[9,9];
			
			if ( GetDB().SQL_Select(m_sSQL,strWK) <= 0)
			{
				strRet = "駐車料全般";
			}
			else{
				strRet = strWK[0,0];
			}
			
			return strRet;
		}

		/// <summary>
		/// Names tender rows from the tender master, converted to half-width characters to fit the
		/// print width.
		/// </summary>
		private void Set_Name_会計方法( string m_sDIV , string m_sCODE_1 )
		{

			string m_sSQL = "";
			string[,] strWK = new string [999,9];
			int Wkcnt = 0;
			clsStr clss = new clsStr () ;


			//会計方法
			m_sSQL = "";
			m_sSQL += " Select distinct ";
			m_sSQL += "   CODE_2 ";
			m_sSQL += " From temp_TRAN_SEISAN_Z ";
			m_sSQL += " Where ";
			m_sSQL += "      EOD_DIV=" + m_sDIV ;
			m_sSQL += "  and CODE_1 =" + clss.StrChange ( m_sCODE_1 ) ;
			Wkcnt = GetDB().SQL_Select(m_sSQL,strWK);
			if ( Wkcnt <= 0 )
			{
				return;
			}

			string strNAME = "";
			for (int i=0;i<Wkcnt;i++)
			{
				// Tender name from the master object in global.cMST.
				strNAME = global.cMST.Get_会計名 ( strWK [i,0] ) ;

				strNAME = clss.ToHankaku(strNAME);	//--半角に変換
	
				m_sSQL = "";
				m_sSQL += " Update temp_TRAN_SEISAN_Z ";
				m_sSQL += "  Set STR_A=" + clss.StrChange ( strNAME ) ;
				m_sSQL += " Where ";
				m_sSQL += "     EOD_DIV=" + m_sDIV ;
				m_sSQL += " and CODE_1 =" + clss.StrChange ( m_sCODE_1 ) ;
				m_sSQL += " and CODE_2 =" + clss.StrChange ( strWK [i,0] ) ;
				if ( GetDB().SQL_Execute ( m_sSQL  )  == false )
				{
					global.Set_Log ( "clsSeisan_Tenken", MethodBase.GetCurrentMethod().Name , " -->> SQL=" + m_sSQL) ;
				}
			}
		}

		/// <summary>
		/// Names credit-customer rows from the customer master, converted to half-width characters.
		/// </summary>
		private void Set_Name_得意先( string m_sDIV , string m_sCODE_1 )
		{

			string m_sSQL = "";
			string[,] strWK = new string [999,9];
			int Wkcnt = 0;
			clsStr clss = new clsStr () ;


			//得意先
			m_sSQL = "";
			m_sSQL += " Select distinct ";
			m_sSQL += "   CODE_2 ";
			m_sSQL += " From temp_TRAN_SEISAN_Z ";
			m_sSQL += " Where ";
			m_sSQL += "      EOD_DIV=" + m_sDIV ;
			m_sSQL += "  and CODE_1 =" + clss.StrChange ( m_sCODE_1 ) ;
			Wkcnt = GetDB().SQL_Select(m_sSQL,strWK);
			if ( Wkcnt <= 0 )
			{
				return;
			}

			string strNAME = "";
			for (int i=0;i<Wkcnt;i++)
			{
				// Customer name from the master object in global.cMST.
				strNAME = global.cMST.Get_得意先名 ( strWK [i,0] ) ;

				strNAME = clss.ToHankaku(strNAME);	//--半角に変換
	
				m_sSQL = "";
				m_sSQL += " Update temp_TRAN_SEISAN_Z ";
				m_sSQL += "  Set STR_A=" + clss.StrChange ( strNAME ) ;
				m_sSQL += " Where ";
				m_sSQL += "     EOD_DIV=" + m_sDIV ;
				m_sSQL += " and CODE_1 =" + clss.StrChange ( m_sCODE_1 ) ;
				m_sSQL += " and CODE_2 =" + clss.StrChange ( strWK [i,0] ) ;
				if ( GetDB().SQL_Execute ( m_sSQL  )  == false )
				{
					global.Set_Log ( "clsSeisan_Tenken", MethodBase.GetCurrentMethod().Name , " -->> SQL=" + m_sSQL) ;
				}
			}
		}

		/// <summary>
		/// Returns the customer's rate as a percent string, or "0" when the customer is not found.
		/// A rate of "0" makes that customer's scaled amount 0.
		/// </summary>
		private string Get_得意先_掛率 ( string m_s得意先CD )
		{
			
			string m_sSQL ;

			clsStr clss = new clsStr () ;


			m_sSQL = "" ;
			m_sSQL += " Select ";
			m_sSQL += "   TOKUISAKI_KAKERITSU ";
			m_sSQL += " From  MST_TOKUISAKI ";
			m_sSQL += " Where ";
			// The code is appended unquoted, so it has to be numeric text.
			m_sSQL += "      TOKUISAKI_CODE=" + m_s得意先CD;

			string[,] strWK = new string[9,9];

			if ( GetDB().SQL_Select(m_sSQL,strWK) <= 0)
			{
				return ("0");
			}
			
			return strWK[0,0];
		}

		/// <summary>
		/// Adds a cash amount from the payment machine to DATA_2 of one summary row. The value is
		/// cut to an int, so fractions are dropped.
		/// </summary>
		public bool Set_精算機_現金をPOS現金に反映 ( string strSHOP_ID , string strTERM_ID , string strEOD_DATE , string strEOD_NO , string m_sDIV , int m_iCODE1 , double m_lg精算機現金 )
		{

			string m_sSQL = "";
			string[,] strWK = new string [9,9];

			int int2;

			clsStr clss = new clsStr () ;
			m_sSQL = "";
			// Reads the current DATA_2 of the row that matches the key.
			m_sSQL += " Select ";
			m_sSQL += "    DATA_1 ";
			m_sSQL += "   ,DATA_2 ";
			m_sSQL += " From temp_TRAN_SEISAN_Z ";
			m_sSQL += " Where ";
			m_sSQL += "     SHOP_ID=" + strSHOP_ID;
			m_sSQL += " and TERM_ID=" + strTERM_ID;
			m_sSQL += " and EOD_DATE=" + clss.StrDateTime ( strEOD_DATE );
			m_sSQL += " and EOD_NO  =" + strEOD_NO ;
			m_sSQL += " and EOD_DIV =" + m_sDIV;
			// CODE_1 is compared as text, matching the nvarchar column.
			m_sSQL += " and CODE_1  =" + clss.StrChange ( m_iCODE1.ToString() );

			GetDB().SQL_Select(m_sSQL,strWK);
			int2 = global.getInt(strWK[0,1]);

			// The (int) cast drops the fraction toward zero: 12000 + 3500.7 gives 15500.
			int2 = int2 + (int)m_lg精算機現金;


			m_sSQL = "";
			m_sSQL += " update temp_TRAN_SEISAN_Z ";
			// The new total replaces DATA_2 on every row with this key, in the staging table only.
			m_sSQL += " Set DATA_2=" + int2.ToString();
			m_sSQL += " Where ";
			m_sSQL += "     SHOP_ID=" + strSHOP_ID;
			m_sSQL += " and TERM_ID=" + strTERM_ID;
			m_sSQL += " and EOD_DATE=" + clss.StrDateTime ( strEOD_DATE );
			m_sSQL += " and EOD_NO  =" + strEOD_NO ;
			m_sSQL += " and EOD_DIV =" + m_sDIV;
			m_sSQL += " and CODE_1  =" + clss.StrChange ( m_iCODE1.ToString() );


			// Returns whatever SQL_Execute reports for the update.
			return GetDB().SQL_Execute ( m_sSQL ) ;
		}


		/// <summary>
		/// Scales every credit line in temp_TRAN_POS_KAIKEI2 by the customer's rate. For example,
		/// 10000 at rate 80 becomes 10000 × 0.8 = 8000.
		/// </summary>
		private void Set_計算_得意先_掛率_Proc()
		{
			string m_sSQL = "";
			// Buffer for the credit lines. Its columns follow the select list below.
			string[,] strWK = new string [9999,40];

			int Wkcnt = 0;
			clsStr clss = new clsStr () ;

			m_sSQL = "";
			m_sSQL += " Select ";
			m_sSQL += "     SHOP_ID ";
			m_sSQL += "    ,TERM_ID ";
			m_sSQL += "    ,EOD_DATE ";
			m_sSQL += "    ,EOD_NO ";
			m_sSQL += "    ,DEN_NO ";
			m_sSQL += "    ,LINE_NO ";
			m_sSQL += "    ,KUBUN ";
			m_sSQL += "    ,POS_DATETIME ";
			m_sSQL += "    ,DELETE_FLG ";
			m_sSQL += "    ,KAIKEI_NAME ";
			m_sSQL += "    ,KAIKEI_TYPE ";
			m_sSQL += "    ,KAIKEI_ID ";
			m_sSQL += "    ,KAIKEI_QTY ";
			m_sSQL += "    ,KAIKEI_AZUKARI ";
			m_sSQL += "    ,KAIKEI_URIAGE ";
			m_sSQL += "    ,GENKIN_TURI ";
			m_sSQL += "    ,SYOHINKEN_TURI ";
			m_sSQL += "    ,CARD_NUMBER ";
			m_sSQL += "    ,CARD_NAME ";
			m_sSQL += "    ,MEMBER_ID ";
			m_sSQL += "    ,TOKUISAKI_CODE ";
			m_sSQL += "    ,TOKUISAKI_NAME ";
			m_sSQL += "    ,COUPON_CODE ";
			m_sSQL += "    ,CARD_GAISYA_CODE ";
			m_sSQL += "    ,HIURIAGE_FLG ";
			m_sSQL += "    ,CREATE_DATE ";
			m_sSQL += "    ,CREATE_STAFF_ID ";
			m_sSQL += "    ,UPDATE_DATE ";
			m_sSQL += "    ,UPDATE_STAFF_ID ";
			m_sSQL += " From temp_TRAN_POS_KAIKEI2 ";
			m_sSQL += " Where   ";
			// Only lines that carry a customer code are scaled.
			m_sSQL += "   TOKUISAKI_CODE <> '' ";

			Wkcnt = GetDB().SQL_Select(m_sSQL,strWK);
			if ( Wkcnt <= 0 )
			{
				return;
			}

			double dbl売上 = 0;
			double dbl得意先_掛率 = 0;

			for (int i=0;i<Wkcnt;i++)
			{
				// Column 20 is TOKUISAKI_CODE and column 14 is KAIKEI_URIAGE, by their position in
				// the select list above.
				dbl得意先_掛率 = Convert.ToDouble( Get_得意先_掛率( strWK [i,20] ) ) / (double)100.0 ;
	
				// The amount sold becomes a whole number before scaling. A returned credit sale of
				// -10000 at rate 80 gives -8000.
				dbl売上 = (double)global.getInt ( strWK [i,14] ) * dbl得意先_掛率 ;


				m_sSQL = "";
				m_sSQL += " Update  temp_TRAN_POS_KAIKEI2 ";
				// The scaled amount is rounded to a whole number ("0" format) before it is written
				// back.
				m_sSQL += "    Set KAIKEI_URIAGE = " + dbl売上.ToString("0");
				m_sSQL += " Where ";
				// Each update targets one line by customer, receipt and line number.
				m_sSQL += "    TOKUISAKI_CODE=" + clss.StrChange ( strWK [i,20] );
				m_sSQL += " and DEN_NO = " + strWK [i,4];
				m_sSQL += " and LINE_NO= " + strWK [i,5];

				if ( GetDB().SQL_Execute ( m_sSQL  )  == false )
				{
					// A failed update shows its SQL in a message box, and the loop continues with
					// the next line.
					System.Windows.Forms.MessageBox.Show ( "料率演算エラー：" + m_sSQL );
				}

			}
		}

		/// <summary>
		/// Reads the tender of one receipt into the ref arguments. When there is more than one
		/// tender line it shows a warning but still returns the first line's values, and the row
		/// count.
		/// </summary>
		private int Get_定期金券テンダー集計( string m_sDEN_No , ref int m_lg会計CD , ref string m_s会計名 , ref double m_lg数量 , ref double m_lg金額)
		{
			int cnt = 0;

			string m_sSQL = "";
			// Room for 30 tender lines of one receipt.
			string[,] strWK = new string [30,30];


			clsStr clss = new clsStr () ;
			m_sSQL = "";
			m_sSQL += " SELECT  ";
			m_sSQL += "  SHOP_ID ";
			m_sSQL += " ,TERM_ID ";
			m_sSQL += " ,EOD_DATE ";
			m_sSQL += " ,EOD_NO ";
			m_sSQL += " ,DEN_NO ";
			m_sSQL += " ,LINE_NO ";
			m_sSQL += " ,KUBUN ";
			m_sSQL += " ,POS_DATETIME ";
			m_sSQL += " ,DELETE_FLG ";
			m_sSQL += " ,KAIKEI_NAME ";
			m_sSQL += " ,KAIKEI_TYPE ";
			m_sSQL += " ,KAIKEI_ID ";
			m_sSQL += " ,KAIKEI_QTY ";
			m_sSQL += " ,KAIKEI_AZUKARI ";
			m_sSQL += " ,KAIKEI_URIAGE ";
			m_sSQL += " ,GENKIN_TURI ";
			m_sSQL += " ,SYOHINKEN_TURI ";
			m_sSQL += " ,CARD_NUMBER ";
			m_sSQL += " ,CARD_NAME ";
			m_sSQL += " ,MEMBER_ID ";
			m_sSQL += " ,TOKUISAKI_CODE ";
			m_sSQL += " ,TOKUISAKI_NAME ";
			m_sSQL += " ,COUPON_CODE ";
			m_sSQL += " ,CARD_GAISYA_CODE ";
			m_sSQL += " ,HIURIAGE_FLG ";
			m_sSQL += " ,CREATE_DATE ";
			m_sSQL += " ,CREATE_STAFF_ID ";
			m_sSQL += " ,UPDATE_DATE ";
			m_sSQL += " ,UPDATE_STAFF_ID ";
			m_sSQL += " FROM temp_TRAN_POS_KAIKEI  ";
			m_sSQL += " Where ";
			m_sSQL += "     (KUBUN = 1 or KUBUN = 2 or KUBUN = 3) ";
			// DEN_NO is appended unquoted.
			m_sSQL += "  and DEN_NO= " + m_sDEN_No  ;
			m_sSQL += " Order by ";
			// Ordering by LINE_NO makes row 0 the first tender line.
			m_sSQL += "  LINE_NO ";

			cnt = GetDB().SQL_Select(m_sSQL,strWK);


			if ( cnt > 1 )
			{
				System.Windows.Forms.MessageBox.Show ( "★定期券/金券マルチテンド決済エラーです。" + "\n" + "\n" + "想定外の支払い方法のため計算不可。" + "\n" + "\n" + "伝票No=" + m_sDEN_No + "\t" + "金額" + strWK [0,14] );
			}

			// Column positions follow the select list: 9 is KAIKEI_NAME, 11 KAIKEI_ID, 12
			// KAIKEI_QTY and 14 KAIKEI_URIAGE.
			m_s会計名 = strWK[0,9];
			m_lg会計CD = global.getInt(strWK [0,11]);
			m_lg数量 = global.getDbl(strWK [0,12]);
			m_lg金額 = global.getDbl(strWK [0,14]);


			// Callers can compare the count with 1 to tell single-tender receipts from receipts
			// with several tenders.
			return ( cnt );
		}
	}
