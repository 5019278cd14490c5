/*
 * Loads a shop's POS master tables into in-memory string grids and answers lookups from them. Each
 * Load_ method builds a SELECT, runs it through the shared database object from GetDB into a new
 * fixed-size array, and then puts that array into its public field. Load_MST_TERM instead copies
 * SYSTEM settings into global fields, and Load_MST_ALL calls every loader in a set order. The Get_
 * lookups scan the cached grids one row at a time and return the first row whose key column equals
 * the given text, so the matching loader must have run first. A few methods skip the cache and
 * query the database directly for customer, voucher and tender data.
 */
using System;

class clsMST
{
    //--------------------------------
    // 配列数定義
    //--------------------------------
    public  const int   m_iMAX_配列100=100;
    /// <summary>
    /// These are row capacities, used as the first dimension when the Load_ methods allocate their
    /// grids. Together with the 100-row constant above, they cap how many rows each table can hold
    /// in memory.
    /// </summary>
    public  const int   m_iMAX_配列1000=1000;
    public  const int   m_iMAX_配列2000=2000;
    public  const int   m_iMAX_配列10000=10000;

    //--------------------------------
    // マスター保存配列
    //--------------------------------
    public string[,]    m_sMST_STAFF;
    /// <summary>
    /// Each cached table has one row per record and one column per selected field, in SELECT order
    /// from index 0. A field stays null until its loader runs, and each reload replaces the whole
    /// array rather than merging into it.
    /// </summary>
    public string[,]    m_sMST_TOKUISAKI;
    public string[,]    m_sMST_KYUJITSU;
    public string[,]    m_sMST_POS_KINKEN;
    public string[,]    m_sMST_POS_KINKEN_BARCODE;
    public string[,]    m_sMST_POS_BUMON;
    public string[,]    m_sMST_POS_ITEM;
    public string[,]    m_sMST_POS_NEWARIBIKI;
    public string[,]    m_sMST_POS_KAIKEI;
    public string[,]    m_sMST_RIYU;
    public string[,]    m_sMST_POS_NYUKIN;
    public string[,]    m_sMST_POS_SYUKKIN;
    public string[,]    m_sMST_POS_COMMERCIAL;


    //--------------------
    // クラス呼出
    //--------------------
    clsIniFile GetIniFile()
    {
        return global.cINI ;
    }
    //--------------------------
    // DB呼出
    //--------------------------
    clsDB GetDB()
    {
        // The Load_ methods and most direct queries go through this object. Get_USER_INFO uses
        // global.m_objDB directly, which is the same reference.
        return global.m_objDB ;
    }

	//--------------------------------
	// 初期データ読み込み
	//--------------------------------

	public bool Load_MST_POS_COMMERCIAL() 
	{	
        string  m_s;
        // Room for 100 rows by 15 columns, for 14 selected columns. The second column is the
        // literal 1, not a table value.
        string[,]   m_sDATA=new string[m_iMAX_配列100,15];
		m_s="";
        m_s+=" SELECT  ";
        m_s+="   SHOP_ID ";                         //  (1) 
        m_s+="  ,1";                                // 　（2）表示条件　暫定対応
        m_s+="  ,COMMERCIAL_TYPE";                   //  (3)
        m_s+="  ,COMMERCIAL_NO ";                    //  (4) 
        m_s+="  ,HEADER_LINE1 ";                     //  (5) 
        m_s+="  ,HEADER_LINE2 ";                     //  (6) 
        m_s+="  ,HEADER_LINE3 ";                     //  (7) 
        m_s+="  ,HEADER_LINE4 ";                     //  (8) 
        m_s+="  ,HEADER_LINE5 ";                     //  (9) 
        m_s+="  ,FOOTER_LINE1 ";                     //  (10) 
        m_s+="  ,FOOTER_LINE2 ";                     //  (11) 
        m_s+="  ,FOOTER_LINE3 ";                     //  (12) 
        m_s+="  ,FOOTER_LINE4 ";                     //  (13) 
        m_s+="  ,FOOTER_LINE5 ";                     //  (14) 
        // This table has no shop filter, unlike the other POS tables, so rows for every shop come
        // back, sorted by type and then number.
        m_s+=" FROM MST_POS_COMMERCIAL ";
        m_s+=" Order by ";
        m_s+="  COMMERCIAL_TYPE ";
        m_s+=" ,COMMERCIAL_NO ";
        m_s=m_s??"" ;

		// The row count that SQL_Select returns is not used here.
		GetDB().SQL_Select(m_s,m_sDATA );

        // The field is replaced only after the query returns, so lookups keep seeing the previous
        // array until then.
        m_sMST_POS_COMMERCIAL = m_sDATA;

		// The result is false on every path, so callers cannot read success or failure from it.
		return false;
	}
	public bool Load_MST_POS_SYUKKIN() 
	{	
        string  m_s;
        // Room for 100 rows by 5 columns, for three selected columns, ordered by SYUKKIN_KUBUN.
        string[,]   m_sDATA=new string[m_iMAX_配列100,5];
		m_s="";
        m_s+=" SELECT  ";
        m_s+="   SHOP_ID ";                         //  (1) 
        m_s+="  ,SYUKKIN_KUBUN ";                    //  (2) 
        m_s+="  ,SYUKKIN_KUBUN_NAME ";               //(3)
        m_s+=" FROM MST_POS_SYUKKIN ";
        m_s+=" Where ";
        // Only rows for the current global.m_iShopCode are loaded. The numeric code is written
        // straight into the SQL text.
        m_s+="   SHOP_ID=" + global.m_iShopCode.ToString() ;
        m_s+=" Order by ";
        m_s+="  SYUKKIN_KUBUN ";
        m_s=m_s??"" ;

		GetDB().SQL_Select(m_s,m_sDATA );

        m_sMST_POS_SYUKKIN = m_sDATA;

		return false;
	}
	public bool Load_MST_POS_NYUKIN() 
	{	
        string  m_s;
        // Same shape as the SYUKKIN loader: filtered by shop, three columns into a 100 by 5 grid,
        // ordered by kubun.
        string[,]   m_sDATA=new string[m_iMAX_配列100,5];
		m_s="";
        m_s+=" SELECT  ";
        m_s+="   SHOP_ID ";                         //  (1) 
        m_s+="  ,NYUKIN_KUBUN ";                    //  (2) 
        m_s+="  ,NYUKIN_KUBUN_NAME ";               //(3)
        m_s+=" FROM MST_POS_NYUKIN ";
        m_s+=" Where ";
        m_s+="   SHOP_ID=" + global.m_iShopCode.ToString() ;
        m_s+=" Order by ";
        m_s+="  NYUKIN_KUBUN ";
        m_s=m_s??"" ;

		GetDB().SQL_Select(m_s,m_sDATA );

        m_sMST_POS_NYUKIN = m_sDATA;

		return false;
	}
	public bool Load_MST_RIYU() 
	{	
        string  m_s;
        // Nine columns go into a 100 by 15 grid. Sorting by RIYU_TYPE, then DISPLAY_No, then
        // RIYU_CODE keeps the reasons of each type together in display order.
        string[,]   m_sDATA=new string[m_iMAX_配列100,15];
		m_s="";
        m_s+=" SELECT  ";
        m_s+="  SHOP_ID ";
        m_s+=" ,RIYU_TYPE ";
        m_s+=" ,RIYU_CODE ";
        m_s+=" ,RIYU_NAME ";
        m_s+=" ,DISPLAY_No ";
        m_s+=" ,CREATE_DATE ";
        m_s+=" ,CREATE_STAFF_ID ";
        m_s+=" ,UPDATE_DATE ";
        m_s+=" ,UPDATE_STAFF_ID ";
        m_s+=" From MST_RIYU ";
        m_s+=" Where ";
        m_s+="   SHOP_ID=" + global.m_iShopCode.ToString() ;
        m_s+=" Order by ";
        m_s+="      RIYU_TYPE";
        m_s+=" 	,DISPLAY_No ";
        m_s+=" 	,RIYU_CODE ";
        m_s=m_s??"" ;

		GetDB().SQL_Select(m_s,m_sDATA );

        m_sMST_RIYU = m_sDATA;

		return false;
	}


	public bool Load_MST_POS_KAIKEI() 
	{	
        string  m_s;
        // Room for 1000 rows by 20 columns, for 18 selected. The lookups below rely on index 1
        // being KAIKEI_TYPE, index 2 KAIKEI_ID and index 3 KAIKEI_NAME.
        string[,]   m_sDATA=new string[m_iMAX_配列1000,20];
		m_s="";
        m_s+=" SELECT  ";
        m_s+="  SHOP_ID ";
        m_s+=" ,KAIKEI_TYPE ";
        m_s+=" ,KAIKEI_ID ";
        m_s+=" ,KAIKEI_NAME ";
        m_s+=" ,KAIKEI_KINGAKU ";
        m_s+=" ,TURINASHI_FLG ";
        m_s+=" ,TURIFUKA_FLG ";
        m_s+=" ,SURYO_FLG ";
        m_s+=" ,URIAGE_TAISYOUGAI_FLG ";
        m_s+=" ,MAX_KINGAKU ";
        m_s+=" ,MIN_KINGAKU ";
        m_s+=" ,COUPON_ID ";
        m_s+=" ,CARD_GAISYA_ID ";
        m_s+=" ,DISPLAY_NO ";
        m_s+=" ,CREATE_DATE ";
        m_s+=" ,CREATE_STAFF_ID ";
        m_s+=" ,UPDATE_DATE ";
        m_s+=" ,UPDATE_STAFF_ID ";
        m_s+=" FROM MST_POS_KAIKEI ";
        m_s+=" Where ";
        m_s+="  SHOP_ID=" + global.m_iShopCode.ToString() ;
        m_s+=" Order by ";
        // Rows are sorted by DISPLAY_No first, so a scan by type finds the row with the lowest
        // display number for that type.
        m_s+="  DISPLAY_No ";
        m_s+=" ,KAIKEI_ID ";
        m_s=m_s??"" ;

		GetDB().SQL_Select(m_s,m_sDATA );

        m_sMST_POS_KAIKEI = m_sDATA;

		return false;
	}


	public bool Load_MST_POS_BUMON() 
	{	
        string  m_s;
        // Get_部門名 and Get_部門_区分 read index 1 BUMON_ID, index 2 BUMON_NAME and index 4 BUMON_KUBUN.
        string[,]   m_sDATA=new string[m_iMAX_配列100,10];
		m_s="";
        m_s+=" SELECT  ";
        m_s+="  SHOP_ID ";
        m_s+=" ,BUMON_ID ";
        m_s+=" ,BUMON_NAME ";
        m_s+=" ,DISPLAY_NO ";
        m_s+=" ,BUMON_KUBUN";
        m_s+=" ,CREATE_DATE ";
        m_s+=" ,CREATE_STAFF_ID ";
        m_s+=" ,UPDATE_DATE ";
        m_s+=" ,UPDATE_STAFF_ID ";
        m_s+=" FROM MST_POS_BUMON ";
        m_s+=" Where ";
        m_s+="     SHOP_ID=" + global.m_iShopCode.ToString() ;
        m_s+=" Order by ";
        m_s+=" 	 DISPLAY_NO ";
        m_s+=" 	,BUMON_ID ";
        m_s=m_s??"" ;
		
		GetDB().SQL_Select(m_s,m_sDATA );
        m_sMST_POS_BUMON = m_sDATA;

		return false;
	}



	public bool Load_MST_POS_ITEM() 
	{	
        string  m_s;
        // Room for 2000 rows by 25 columns, for 24 selected. The (n) notes are counted from 1, so
        // note (n) is index n-1; for example SAGYOU_POINT (19) is read at index 18 by Get_商品作業P.
        string[,]   m_sDATA=new string[m_iMAX_配列2000,25];
		m_s="";
        m_s+=" SELECT  ";
        m_s+="  SHOP_ID ";                             // (1)
        m_s+=" ,ITEM_CODE ";                           // (2)
        m_s+=" ,PLU_CODE ";                            // (3)
        m_s+=" ,PLU_NAME ";                            // (4)
        m_s+=" ,PLU_NAME_PRIN ";                       // (5)
        m_s+=" ,BUMON_ID ";                            // (6)
        m_s+=" ,BYMON_KUBUN ";                         // (7)
        m_s+=" ,BAIKA_KOMI ";                          // (8)
        m_s+=" ,BAIKA_NUKI ";                          // (9)
        m_s+=" ,BAIKA_ZEI ";                           // (10)
        m_s+=" ,NEWARIBIKI_TAISYO_FLG ";               // (11)
        m_s+=" ,ZERO_URI_TANKA_FLG ";                  // (12)
        m_s+=" ,URI_TANKA_HENKOU_FLG ";                // (13)
        m_s+=" ,URI_TANKA_INPUT_FLG ";                 // (14)
        m_s+=" ,STOP_FLG ";                            // (15)
        m_s+=" ,ZEI_KUBUN ";                            // (16)
        m_s+=" ,DISPLAY_NO ";                          // (17)
        m_s+=" ,ZAIKO_RENDOU_FLG ";                    // (18)
        m_s+=" ,SAGYOU_POINT ";                        // (19)

        m_s+=" ,SAGYOU_TIME ";                         // (20)
        m_s+=" ,CREATE_DATE ";                         // (21)  
        m_s+=" ,CREATE_STAFF_ID ";                     // (22)  
        m_s+=" ,UPDATE_DATE ";                         // (23)  
        m_s+=" ,UPDATE_STAFF_ID ";                     // (24)  

        m_s+=" FROM MST_POS_ITEM ";
        m_s+=" Where ";
        m_s+="  SHOP_ID=" + global.m_iShopCode.ToString() ;
        m_s+=" Order by ";
        m_s+="  BUMON_ID ";
        m_s+=" ,DISPLAY_No ";
        m_s+=" ,PLU_CODE ";
        m_s=m_s??"" ;
		
		GetDB().SQL_Select(m_s,m_sDATA );

        m_sMST_POS_ITEM = m_sDATA;

		return false;
	}

	public bool Load_MST_POS_NEWARIBIKI() 
	{	
        string  m_s;
        // Index 12 is NEBIKI_SYUBETSU, the value Get_値割引 switches on. Index 3 holds the amount and
        // index 4 the rate.
        string[,]   m_sDATA=new string[m_iMAX_配列100,25];
		m_s="";
        m_s+=" SELECT  ";
        m_s+="  SHOP_ID ";                              // (1)
        m_s+=" ,NEWARIBIKI_ID ";                        // (2)
        m_s+=" ,NEWARIBIKI_NAME ";                      // (3)
        m_s+=" ,NEWARIBIKI_GAKU ";                      // (4)
        m_s+=" ,NEWARIBIKI_RITSU ";                     // (5)
        m_s+=" ,NEWARIBIKI_BCD ";                       // (6)
        m_s+=" ,DISPLAY_NO ";                           // (7)
        m_s+=" ,GOUKEI_NEBIKI_FLG ";                    // (8)
        m_s+=" ,TANPIN_NEBIKI_FLG ";
        m_s+=" ,VISIBLE_FLG ";
        m_s+=" ,EXCLUSIVE_FLG ";
        m_s+=" ,DOUBLE_FLG ";
        m_s+=" ,NEBIKI_SYUBETSU ";
        m_s+=" ,NEBIKI_KUBUN ";
        m_s+=" ,TOKUISAKI_CODE ";
        m_s+=" ,USE_STAFF_CODE ";
        m_s+=" ,HASU_NEBIKI_TANI ";
        m_s+=" ,CREATE_DATE ";
        m_s+=" ,CREATE_STAFF_ID ";
        m_s+=" ,UPDATE_DATE ";
        m_s+=" ,UPDATE_STAFF_ID ";
        m_s+=" FROM  MST_POS_NEWARIBIKI ";
        m_s+=" Where ";
        m_s+="  SHOP_ID=" + global.m_iShopCode.ToString() ;
        m_s+=" Order by ";
        m_s+="  DISPLAY_No ";
        m_s+=" ,NEWARIBIKI_ID ";
        m_s=m_s??"" ;
		
		GetDB().SQL_Select(m_s,m_sDATA );

        m_sMST_POS_NEWARIBIKI = m_sDATA;

		return false;
	}



    //---------------------------------
    //　MST_TERM読込（ｼｽﾃﾑ情報）
    //---------------------------------
    public bool Load_MST_TERM()
    {
        // Every setting below comes from this one SYSTEM section through global.Get_DB_INI or its
        // _Int form. The values go straight into global fields, not into a grid in this class.
        string m_sKEY = "SYSTEM";

        global.m_sShop_Name = global.Get_DB_INI(m_sKEY, "SHOP_NAME");

        global.m_sShop_SubName=global.Get_DB_INI(m_sKEY, "SHOP_SUBNAME");
        
        
        global.m_sTerm_Name = global.Get_DB_INI(m_sKEY, "TERM_NAME");

        global.m_sShop_TEL = global.Get_DB_INI(m_sKEY, "SHOP_TEL");
        global.m_sShop_TEL予約 = global.Get_DB_INI(m_sKEY, "SHOP_YOYAKU_TEL");
        global.m_sShop_FAX = global.Get_DB_INI(m_sKEY, "SHOP_FAX");
        global.m_sShop_ZIP = global.Get_DB_INI(m_sKEY, "SHOP_ZIP");
        global.m_sShop_住所1 = global.Get_DB_INI(m_sKEY, "SHOP_ADDRESS1");
        global.m_sShop_住所2 = global.Get_DB_INI(m_sKEY, "SHOP_ADDRESS2");
        global.m_sShop_住所3 = global.Get_DB_INI(m_sKEY, "SHOP_ADDRESS3");

        global.m_sShop_HP_URL = global.Get_DB_INI(m_sKEY, "SHOP_HP_URL");
        global.m_sShop_MAIL = global.Get_DB_INI(m_sKEY, "SHOP_MAIL");

        // The EOD and SOD values are stored exactly as read; nothing here checks or updates them.
        global.m_iEOD_No = global.Get_DB_INI_Int(m_sKEY, "EOD_NO");
        global.m_sEOD_DATE = global.Get_DB_INI(m_sKEY,"EOD_DATE");
        global.m_iEOD_FLG = global.Get_DB_INI_Int(m_sKEY,"EOD_FLG");

        global.m_sSOD_DATE = global.Get_DB_INI(m_sKEY,"SOD_DATE");
        global.m_iSOD_FLG = global.Get_DB_INI_Int(m_sKEY, "SOD_FLG");
        global.m_s申送事項FLG = global.Get_DB_INI(m_sKEY, "申送事項FLG");

        return false;
    }

    //---------------------------------
    //　MST_STAFF読込（社員ﾏｽﾀｰ）
    //---------------------------------
    public bool Load_MST_STAFF()
    {
        string m_s;
        // Room for 100 rows by 40 columns, for 31 selected. There is no shop filter, so staff from
        // all shops are cached, and Get_STAFF_ID_SHOP reads each row's SHOP_ID at index 10.
        string[,] m_sDATA = new string[m_iMAX_配列100, 40];

        m_s = "";
        m_s+=" SELECT ";
        m_s += "  STAFF_ID ";
        m_s += " ,STAFF_PW ";
        m_s += " ,STAFF_BCD ";
        m_s += " ,STAFF_NAME ";
        m_s += " ,STAFF_KANA ";
        m_s += " ,KENGEN_ID ";
        m_s += " ,TAISYA_FLG ";
        m_s += " ,STOP_FLG ";
        m_s += " ,STAFF_MEMO ";
        m_s += " ,STAFF_KUBUN ";
        m_s += " ,SHOP_ID ";
        m_s += " ,SEX ";
        m_s += " ,BIRTHDAY ";
        m_s += " ,AGE ";
        m_s += " ,ZIPCODE ";
        m_s += " ,ADDRESS1 ";
        m_s += " ,ADDRESS2 ";
        m_s += " ,HOKEN_NO ";
        m_s += " ,TEL1 ";
        m_s += " ,TEL2 ";
        m_s += " ,MOBIL_TYPE ";
        m_s += " ,LINE_ID ";
        m_s += " ,SKYPE_ID ";
        m_s += " ,MAIL ";
        m_s += " ,HP_URL ";
        m_s += " ,BIKOU ";
        m_s += " ,DELETE_FLG ";
        m_s += " ,CREATE_DATE ";
        m_s += " ,CREATE_STAFF_ID ";
        m_s += " ,UPDATE_DATE ";
        m_s += " ,UPDATE_STAFF_ID ";

        m_s += " FROM  MST_STAFF ";
        m_s += " Where ";
        // Rows whose DELETE_FLG is not 0 are left out, so their IDs and barcodes come back from
        // the staff lookups as an empty string.
        m_s += "    DELETE_FLG=0";

        m_s += " Order by ";
        m_s += "   STAFF_ID ";

        GetDB().SQL_Select(m_s, m_sDATA);

        m_sMST_STAFF = m_sDATA;

        return false;
    }

    //---------------------------------
    //　MST_KYUJITSU読込（休日ﾏｽﾀｰ）
    //---------------------------------
    public bool Load_MST_KYUJITSU()
    {
        string m_s;
        // Room for 1000 rows by 10 columns. Is_KYUJITSU compares index 1, KYUJITSU_DATE.
        string[,] m_sDATA = new string[m_iMAX_配列1000, 10];

        m_s = "";
        m_s+=" SELECT ";
        m_s += "  SHOP_ID ";
        m_s += " ,KYUJITSU_DATE ";
        m_s += " ,KYUJITSU_YOUBI ";
        m_s += " ,KYUJITSU_MEMO ";
        m_s += " ,CREATE_DATE ";
        m_s += " ,CREATE_STAFF_ID ";
        m_s += " ,UPDATE_DATE ";
        m_s += " ,UPDATE_STAFF_ID ";
        m_s += " FROM  MST_KYUJITSU ";
        m_s += " Where ";
        m_s += "  SHOP_ID=" + global.m_iShopCode.ToString() ;
        m_s += " Order by ";
        m_s += "   SHOP_ID ";
        m_s += "  ,KYUJITSU_DATE";
        m_s += "  ,KYUJITSU_YOUBI";
        // Sorting by date lets Is_KYUJITSU stop at the first matching row. The SHOP_ID sort key
        // never varies here, because of the shop filter above.
        GetDB().SQL_Select(m_s, m_sDATA);

        m_sMST_KYUJITSU = m_sDATA;

        return false;
    }
    //--------------------------------
    // 休日判定
    //--------------------------------
    public bool Is_KYUJITSU(DateTime m_dtDAY)
    {
        bool m_b休日 = false;
        // The loop runs to GetUpperBound(0), exclusive, so it covers rows 0 to 998 of the 1000-row
        // grid. It ends sooner at the first empty or null date. It throws NullReferenceException
        // if Load_MST_KYUJITSU has not run.
        for (int i = 0; i < m_sMST_KYUJITSU.GetUpperBound(0); i++)
        {
            // An empty or null date is taken as the end of the loaded rows. This relies on the
            // rows being filled from index 0 with no gaps.
            if (m_sMST_KYUJITSU[i, 1] == "" || m_sMST_KYUJITSU[i, 1] == null)
            { break; }
            // Only the first ten characters of the stored text are compared with the day formatted
            // as yyyy/MM/dd, so any time part after them is ignored. Stored text shorter than ten
            // characters makes Substring throw ArgumentOutOfRangeException.
            if (m_sMST_KYUJITSU[i, 1].Substring(0, 10) == m_dtDAY.ToString("yyyy/MM/dd"))
            {
                m_b休日 = true;
                break;
            }
        }
        return m_b休日;
    }



	//---------------------------------
	//  マスタ情報全体再読み込み
	//---------------------------------
	public bool Load_MST_ALL()
	{
        // Order: SYSTEM settings, staff, reasons, departments, items, discounts, tenders,
        // holidays, deposit and withdrawal kinds, then commercial lines. Each loader's false
        // result is ignored, and an exception in one loader stops every loader after it.
        Load_MST_TERM();
        Load_MST_STAFF();
        Load_MST_RIYU();

        Load_MST_POS_BUMON();                    //部門マスタ
        Load_MST_POS_ITEM();                     //商品マスタ

        Load_MST_POS_NEWARIBIKI();                 //値引マスタ　(POSテンダー対応）

        Load_MST_POS_KAIKEI();                   //会計マスタ

        Load_MST_KYUJITSU();
      
        Load_MST_POS_NYUKIN();
        Load_MST_POS_SYUKKIN();
        Load_MST_POS_COMMERCIAL();

		return false;
	}
    //---------------------------------
    //　MST_USER読込（顧客情報）
    //---------------------------------
    public int Get_USER_INFO(
                            string m_sUSER_ID
                            ,ref string m_sNAME
                            ,ref string m_s誕生日
                            ,ref string m_s最終来店日
                            ,ref string m_sRANK
                            ,ref string m_s所属店舗CD
                            )
    {
        int m_i件数=0;
        string m_s;
        // Room for 3 rows by 60 columns, for 54 selected. Only row 0 is read below.
        string [,]  m_sDATA = new string[3, 60];
        long m_lUSER_ID;
        // A non-numeric ID returns 0 without querying and leaves every ref argument unchanged. The
        // WHERE clause gets the parsed number's text, not the raw input.
        if (!long.TryParse(m_sUSER_ID, out m_lUSER_ID)) { return 0; }

        m_s = "";
        m_s+=" SELECT ";
        m_s += "  USER_ID ";//(1)
        m_s += " ,USER_SHOP_ID ";//(2)
        m_s += " ,USER_TERM_ID ";//(3)
        m_s += " ,USER_BCD ";//(4)
        m_s += " ,USER_NAME ";//(5)
        m_s += " ,USER_NAME_KANA ";//(6)
        m_s += " ,SEX ";//(7)
        m_s += " ,AEG ";//(8)
        m_s += " ,BIRTHDAY ";//(9)
        m_s += " ,ZIP_CODE ";//(10)
        m_s += " ,ADDRESS1 ";//(11)
        m_s += " ,ADDRESS2 ";//(12)
        m_s += " ,TEL1 ";//(13)
        m_s += " ,TEL2 ";//(14)
        m_s += " ,FAX ";//(15)
        m_s += " ,MAIL1 ";//(16)
        m_s += " ,MAIL1_DM_FLG ";//(17)
        m_s += " ,MAIL2 ";//(18)
        m_s += " ,MAIL2_DM_FLG ";//(19)
        m_s += " ,MAIN_STAFF_ID ";//(20)
        m_s += " ,MAIN_STAFF_NAME ";//(21)
        m_s += " ,SUB_STAFF_ID ";//(22)
        m_s += " ,SUB_STAFF_NAME ";//(23)
        m_s += " ,ALLERGY ";//(24)
        m_s += " ,SYOKUGYOU ";//(25)
        m_s += " ,BLOOD_TYPE ";//(26)
        m_s += " ,HOBBY ";//(27)
        m_s += " ,FAMILY_INFO ";//(28)
        m_s += " ,INTRODUCER_USER_ID ";//(29)
        m_s += " ,INTRODUCER_USER_NAME";//(30)
        m_s += " ,RAITEN_RIYU ";//(31)
        m_s += " ,SYUSSHINTCH ";//(32)
        m_s += " ,KUCHIKAZU ";//(33)
        m_s += " ,HUNIKI ";//(34)
        m_s += " ,WADAI ";//(35)
        m_s += " ,YUMEIJIN ";//(36)
        m_s += " ,KODOMO ";//(37)
        m_s += " ,BIKOU ";//(38)
        m_s += " ,HATSU_RAITEN_BI ";//(39)
        m_s += " ,SAISYU_RAITEN_BI ";//(40)
        m_s += " ,SIKKYAKU_FLG ";//(41)
        m_s += " ,DELETE_FLG ";//(42)
        m_s += " ,TEMP_FLG ";//(43)
        m_s += " ,USER_CLIP_IMAGE ";//(44)
        m_s += " ,RANK1 ";//(45)
        m_s += " ,RANK2 ";//(46)
        m_s += " ,ZENKAI_DM_KUBUN ";//(47)
        m_s += " ,ZENKAI_DM_TYPE ";//(48)
        m_s += " ,BIRTHDAY_MM ";//(49)
        m_s += " ,BIRTHDAY_DD ";//(50)
        m_s += " ,NENGOU ";//(51)
        m_s += " ,BIRTHDAY_YYYY ";//(52)
        m_s += " ,SKYPE_ID ";//(53)
        m_s += " ,LINE_ID ";//(54)

        m_s += " FROM MST_USER ";
        m_s += " Where";
        m_s += "   USER_ID=" + m_lUSER_ID.ToString();

        m_i件数 = global.m_objDB.SQL_Select(m_s, m_sDATA);
        // When no rows come back, the ref arguments are also left unchanged, so callers should
        // check the returned count before reading them.
        if (m_i件数 <= 0) { return 0; }
        // Index 4 is USER_NAME, index 39 SAISYU_RAITEN_BI, index 44 RANK1 and index 1
        // USER_SHOP_ID.
        m_sNAME = m_sDATA[0, 4];
        // The birthday is built as year/month/day from BIRTHDAY_YYYY (index 51), BIRTHDAY_MM
        // (index 48) and BIRTHDAY_DD (index 49). Each part is used as stored with no zero padding,
        // so a month of 4 stays 4. NENGOU is not used.
        m_s誕生日 = m_sDATA[0, 51] + "/" + m_sDATA[0, 48] + "/" + m_sDATA[0, 49];
        m_s最終来店日 = m_sDATA[0, 39];
        m_sRANK = m_sDATA[0, 44];
        m_s所属店舗CD = m_sDATA[0, 1];

        return m_i件数;
    }


    //---------------------------------
    //　スタッフ名の取得
    //---------------------------------
    public string Get_STAFF_Name(string m_sSTAFF_ID)
    {
        // Scans the staff cache by STAFF_ID (index 0) and returns STAFF_NAME (index 3). The first
        // match wins, and an unknown ID gives an empty string. A null cache throws
        // NullReferenceException.
        string m_s = "";
        for (int m_i = 0; m_i < m_sMST_STAFF.GetUpperBound(0); m_i++)
        {
            // == is exact ordinal string equality, so IDs must match character for character,
            // including leading zeros and spaces.
            if (m_sMST_STAFF[m_i, 0] == m_sSTAFF_ID)
            {
                m_s = m_sMST_STAFF[m_i, 3];
                break;
            }
        }
        return m_s;
    }
    //---------------------------------
    //　スタッフ名の取得
    //---------------------------------
    public string Get_STAFF_BCD_Name(string m_sSTAFF_BCD)
    {
        // Same scan as Get_STAFF_Name, but keyed on STAFF_BCD at index 2 instead of the ID.
        string  m_s = "";
        for(int m_i=0 ;m_i < m_sMST_STAFF.GetUpperBound(0);m_i++)
        {
            if (m_sMST_STAFF[m_i, 2] == m_sSTAFF_BCD)
            {
                m_s = m_sMST_STAFF[m_i, 3];
                break;
            }
        }
        return m_s;
    }
    //---------------------------------
    //　スタッフ権限の取得
    //---------------------------------
    public string Get_STAFF_KENGEN(string m_sSTAFF_ID)
    {
        // Returns KENGEN_ID (index 5) for the first matching STAFF_ID, or an empty string when
        // none matches.
        string m_s = "";
        for (int m_i = 0; m_i < m_sMST_STAFF.GetUpperBound(0); m_i++)
        {
            if (m_sMST_STAFF[m_i, 0] == m_sSTAFF_ID)
            {
                m_s = m_sMST_STAFF[m_i, 5];
                break;
            }
        }
        return m_s;
    }
    //---------------------------------
    //　スタッフPWの取得
    //---------------------------------
    public string Get_STAFF_PW(string m_sSTAFF_ID)
    {
        // Returns the STAFF_PW text at index 1 exactly as cached. Comparing it with user input is
        // left to the caller.
        string m_s = "";
        for (int m_i = 0; m_i < m_sMST_STAFF.GetUpperBound(0); m_i++)
        {
            if (m_sMST_STAFF[m_i, 0] == m_sSTAFF_ID)
            {
                m_s = m_sMST_STAFF[m_i, 1];
                break;
            }
        }
        return m_s;
    }
    //---------------------------------
    //　スタッフIDの取得
    //---------------------------------
    public string Get_STAFF_BCD_ID(string m_sSTAFF_BCD)
    {
        // Maps a barcode (index 2) to its STAFF_ID (index 0). It is the inverse of
        // Get_STAFF_ID_BCD.
        string m_s = "";
        for (int m_i = 0; m_i < m_sMST_STAFF.GetUpperBound(0); m_i++)
        {
            if (m_sMST_STAFF[m_i, 2] == m_sSTAFF_BCD)
            {
                m_s = m_sMST_STAFF[m_i, 0];
                break;
            }
        }
        return m_s;
    }
    //---------------------------------
    //　スタッフBCDの取得
    //---------------------------------
    public string Get_STAFF_ID_BCD(string m_sSTAFF_ID)
    {
        // Maps STAFF_ID to STAFF_BCD. A matched row whose barcode is null returns null, not an
        // empty string.
        string m_s = "";
        for (int m_i = 0; m_i < m_sMST_STAFF.GetUpperBound(0); m_i++)
        {
            if (m_sMST_STAFF[m_i, 0] == m_sSTAFF_ID)
            {
                m_s = m_sMST_STAFF[m_i, 2];
                break;
            }
        }
        return m_s;
    }

    //---------------------------------
    //　スタッフ所属店舗の取得
    //---------------------------------
    public string Get_STAFF_ID_SHOP(string m_sSTAFF_ID)
    {
        // Returns SHOP_ID (index 10). This is needed because the staff cache holds staff from
        // every shop.
        string m_s = "";
        for (int m_i = 0; m_i < m_sMST_STAFF.GetUpperBound(0); m_i++)
        {
            if (m_sMST_STAFF[m_i, 0] == m_sSTAFF_ID)
            {
                m_s = m_sMST_STAFF[m_i, 10];
                break;
            }
        }
        return m_s;
    }

    //---------------------------------
    //　値割引の取得
    //---------------------------------
    public string Get_値割引名(string m_s値割引CODE)
    {
        // Matches NEWARIBIKI_ID at index 1 and returns NEWARIBIKI_NAME at index 2.
        string m_s = "";
        for (int m_i = 0; m_i < m_sMST_POS_NEWARIBIKI.GetUpperBound(0); m_i++)
        {
            if (m_sMST_POS_NEWARIBIKI[m_i, 1] == m_s値割引CODE)
            {
                m_s = m_sMST_POS_NEWARIBIKI[m_i, 2];
                break;
            }
        }
        return m_s;
    }
    //---------------------------------
    //　値割引の取得
    //---------------------------------
    public bool Get_値割引(string m_s値割引CODE, ref string m_s値割引TYPE, ref int m_i率, ref decimal m_dc値割引額)
    {
        // Returns true when a discount row matches and fills the three ref outputs from it. When
        // nothing matches, false is returned and all outputs keep the caller's values.
        bool m_b = false;
        for (int m_i = 0; m_i < m_sMST_POS_NEWARIBIKI.GetUpperBound(0); m_i++)
        {
            if (m_sMST_POS_NEWARIBIKI[m_i, 1] == m_s値割引CODE)
            {
                // Types 1 and 3 take an amount from NEWARIBIKI_GAKU with a rate of 0; types 2 and
                // 4 take a rate from NEWARIBIKI_RITSU with an amount of 0. For example, a row with
                // type "2" and rate "10" yields ("2", 10, 0).
                switch (m_sMST_POS_NEWARIBIKI[m_i, 12])
                {
                    case "1":
                        //　通常値引き，額
                        m_s値割引TYPE = "1";
                        m_i率 = 0;
                        // Convert.ToDecimal throws FormatException for non-numeric amount text and
                        // gives 0 for null.
                        m_dc値割引額 = Convert.ToDecimal(m_sMST_POS_NEWARIBIKI[m_i, 3]);
                        break;
                    case "2":
                        //　通常値引き，率
                        m_s値割引TYPE = "2";
                        m_i率 = global.getInt(m_sMST_POS_NEWARIBIKI[m_i, 4]);
                        m_dc値割引額 = 0;
                        break;
                    case "3":
                        //　端数調整値引き，額
                        m_s値割引TYPE = "3";
                        m_i率 = 0;
                        m_dc値割引額 = Convert.ToDecimal(m_sMST_POS_NEWARIBIKI[m_i, 3]);
                        break;
                    case "4":
                        //　端数調整値引き，率
                        m_s値割引TYPE = "4";
                        m_i率 = global.getInt(m_sMST_POS_NEWARIBIKI[m_i, 4]);
                        m_dc値割引額 = 0;
                        break;
                    default:
                        // Any other or missing type falls back to type "3" with a rate and amount
                        // of zero.
                        m_s値割引TYPE = "3";
                        m_i率 = 0;
                        m_dc値割引額 = 0;
                        break;
                }
                m_b = true;
                break;
            }
        }
        return m_b;
    }



    public string Get_会計_タイプ(string m_s会計CD)
    {
        // Reads through global.cMST instead of this instance, so it sees the shared cache
        // whichever clsMST it is called on. Maps KAIKEI_ID (index 2) to KAIKEI_TYPE (index 1).
        string m_s = "";
        for (int m_i = 0; m_i < global.cMST.m_sMST_POS_KAIKEI.GetUpperBound(0); m_i++)
        {
            if (global.cMST.m_sMST_POS_KAIKEI[m_i, 2] == m_s会計CD)
            {
                m_s = global.cMST.m_sMST_POS_KAIKEI[m_i, 1];
                break;
            }
        }
        return m_s;
    }
    public string Get_会計名(string m_s会計CD)
    {
        // Maps KAIKEI_ID to KAIKEI_NAME (index 3), using the same shared cache.
        string m_s = "";
        for (int m_i = 0; m_i < global.cMST.m_sMST_POS_KAIKEI.GetUpperBound(0); m_i++)
        {
            if (global.cMST.m_sMST_POS_KAIKEI[m_i, 2] == m_s会計CD)
            {
                m_s = global.cMST.m_sMST_POS_KAIKEI[m_i, 3];
                break;
            }
        }
        return m_s;
    }
    public string Get_部門名(string m_s部門CD)
    {
        // Maps BUMON_ID (index 1) to BUMON_NAME (index 2) in the shared department cache reached
        // through global.cMST.
        string m_s = "";
        for (int m_i = 0; m_i < global.cMST.m_sMST_POS_BUMON.GetUpperBound(0); m_i++)
        {
            if (global.cMST.m_sMST_POS_BUMON[m_i, 1] == m_s部門CD)
            {
                m_s = global.cMST.m_sMST_POS_BUMON[m_i, 2];
                break;
            }
        }
        return m_s;
    }

    public string Get_部門_区分(string m_s部門CD)
    {
        // Returns BUMON_KUBUN (index 4) for the department, or an empty string when it is unknown.
        string m_s = "";
        for (int m_i = 0; m_i < global.cMST.m_sMST_POS_BUMON.GetUpperBound(0); m_i++)
        {
            if (global.cMST.m_sMST_POS_BUMON[m_i, 1] == m_s部門CD)
            {
                m_s = global.cMST.m_sMST_POS_BUMON[m_i, 4];
                break;
            }
        }
        return m_s;
    }
    //---------------------------------
    //　金券区分　の取得
    //---------------------------------
    public string[,] Get_KINKEN_BARCODE_INFO(string m_sBCD)
    {
        // Queries the voucher barcode table directly instead of using a cache. Returns the raw 10
        // by 10 grid, with columns in SELECT order starting at SHOP_ID.
        clsStr m_clsStr = new clsStr();
        string m_sSQL="";
        string[,] m_sData = new string[10,10];
        try
        {
            m_sSQL="";
            m_sSQL+=" Select  ";
            m_sSQL+=" 	 SHOP_ID ";
            m_sSQL+=" 	,KINKEN_CODE ";
            m_sSQL+=" 	,RENBAN ";
            m_sSQL+=" 	,TUZURI_NO ";
            m_sSQL+=" 	,HAKKOU_NEN_TUKI ";
            m_sSQL+=" 	,KANRI_BARCODE_FLG ";
            m_sSQL+=" 	,SERVICE_KEN_FLG ";
            m_sSQL+=" 	,BARCODE ";
            m_sSQL+=" 	,HAKKOU_KINKEN_SYURUI ";
            m_sSQL+=" 	,STATUS_FLG ";
            m_sSQL+=" From MST_POS_KINKEN_BARCODE ";
            m_sSQL+=" Where ";
            // The barcode goes through clsStr.StrChange before it is appended to the WHERE clause.
            m_sSQL+="    BARCODE="+ m_clsStr.StrChange (m_sBCD) ;
            m_sSQL=m_sSQL??"";

            GetDB().SQL_Select (m_sSQL,m_sData );

        }catch (Exception)
        {
        }
        // Any exception, including one from the query, is swallowed, so the grid comes back either
        // way. Callers must check row 0 for null themselves.
        return m_sData;
    }

    //---------------------
    // 領収書金額対象
    //---------------------
    public string  Get_領収書金額対象(string m_s会計CD,string m_s得意先CD)
    {
        // Returns the tender code unchanged; the customer code argument is not used.
        return m_s会計CD;
    }

    //---------------
    // クレジット利用可能？
    //---------------
    public string Get_得意先_クレジットFLG(string m_s得意先CD)
    {
        // Scans the customer cache by the code at index 1 and returns index 21. An unmatched code
        // gives an empty string.
        string m_s = "";
        for (int m_i = 0; m_i < m_sMST_TOKUISAKI.GetUpperBound(0); m_i++)
        {
            if (m_sMST_TOKUISAKI[m_i, 1] == m_s得意先CD)
            {
                m_s = m_sMST_TOKUISAKI[m_i, 21];
                break;
            }
        }
        return m_s;
    }

    //---------------
    // 会計CDの取得
    //---------------
    public string Get_得意先_会計CD(string m_s会計TYPE)
    {
        // The reverse of Get_会計_タイプ: returns the first KAIKEI_ID whose KAIKEI_TYPE matches.
        // Because the cache is sorted by DISPLAY_No, then KAIKEI_ID, this is the lowest-displayed
        // tender of that type. It reads this instance's array, not global.cMST.
        string m_s = "";
        for (int m_i = 0; m_i < m_sMST_POS_KAIKEI.GetUpperBound(0); m_i++)
        {
            if (m_sMST_POS_KAIKEI[m_i, 1] == m_s会計TYPE )
            {
                m_s = m_sMST_POS_KAIKEI[m_i, 2];
                break;
            }
        }
        return m_s;
    }

    //---------------
    // 得意先の取得
    //---------------
    public string Get_得意先名(string m_s得意先ID)
    {
        // Returns index 2 of the first customer row whose index 1 matches, or an empty string.
        string m_s = "";
        for (int m_i = 0; m_i < m_sMST_TOKUISAKI.GetUpperBound(0); m_i++)
        {

            if (m_sMST_TOKUISAKI[m_i, 1] == m_s得意先ID)
            {
                m_s = m_sMST_TOKUISAKI[m_i, 2];
                break;
            }

        }

        return m_s;
    }


    //---------------------------------
    //　商品名の取得
    //---------------------------------
    public string Get_商品名(string m_sCODE)
    {
        // Matches ITEM_CODE (index 1), not PLU_CODE, and returns PLU_NAME_PRIN (index 4).
        string m_s = "";
        for (int m_i = 0; m_i < m_sMST_POS_ITEM.GetUpperBound(0); m_i++)
        {
            if (m_sMST_POS_ITEM[m_i, 1] == m_sCODE)
            {
                m_s = m_sMST_POS_ITEM[m_i, 4];
                break;
            }
        }
        return m_s;
    }

    //---------------------------------
    //　商品部門CODEの取得
    //---------------------------------
    public int Get_商品部門CODE(string m_sCODE)
    {
        // The "0" default makes an unknown item return department 0. If a matched row has
        // non-numeric BUMON_ID text, Convert.ToInt32 throws; a null value converts to 0.
        string m_s = "0";
        for (int m_i = 0; m_i < m_sMST_POS_ITEM.GetUpperBound(0); m_i++)
        {
            if (m_sMST_POS_ITEM[m_i, 1] == m_sCODE)
            {
                m_s = m_sMST_POS_ITEM[m_i, 5];
                break;
            }
        }
        return Convert.ToInt32(m_s);
    }
    //---------------------------------
    //　物販売上登録作業時間の取得
    //---------------------------------
    public int Get_商品作業P(string m_sCODE)
    {
        // Returns SAGYOU_POINT (index 18) converted with global.getInt, or 0 when the item is
        // unknown.
        int m_i作業P = 0;
        for (int m_i = 0; m_i < m_sMST_POS_ITEM.GetUpperBound(0); m_i++)
        {
            if (m_sMST_POS_ITEM[m_i, 1] == m_sCODE)
            {
                m_i作業P = global.getInt(m_sMST_POS_ITEM[m_i, 18]);
                break;
            }
        }
        return m_i作業P;
    }
    //---------------------------------
    //　商品単価の取得
    //---------------------------------
    public decimal Get_商品単価(string m_sCODE)
    {
        // Returns BAIKA_KOMI (index 7). An unknown item gives 0, and non-numeric text makes
        // Convert.ToDecimal throw FormatException.
        string m_s = "0";
        for (int m_i = 0; m_i < m_sMST_POS_ITEM.GetUpperBound(0); m_i++)
        {
            if (m_sMST_POS_ITEM[m_i, 1] == m_sCODE)
            {
                m_s = m_sMST_POS_ITEM[m_i, 7];
                break;
            }
        }
        return Convert.ToDecimal(m_s);
    }

    //---------------------------------
    //　金券タイプの取得
    //---------------------------------
    public string Get_金券タイプ(string m_sCODE)
    {
        // Stops at the first row whose column 0 is null, or after 2000 rows. The voucher array
        // must therefore be that long or hold a null row before its end. Returns index 11, or "0"
        // when no row matches.
        string m_s = "0";
        for (int m_i = 0; m_i < m_iMAX_配列2000; m_i++)
        {
            if (m_sMST_POS_KINKEN[m_i, 0] == null ) { break; }
            if (m_sMST_POS_KINKEN[m_i, 1] == m_sCODE)
            {
                m_s = m_sMST_POS_KINKEN[m_i, 11];
                break;
            }
        }
        return m_s;
    }
    //---------------------------------
    //　金券金額の取得
    //---------------------------------
    public decimal Get_金券金額(string m_sBCD, ref string m_sC_NAME, ref bool  m_bサ券FLG, ref string m_sErr)
    {
        // Works in two stages: a usage check against TRAN_POS_KAIKEI, then the face value lookup.
        // On failure it returns 0 with m_sErr set; on success m_sErr is left as passed in.
        clsStr m_clsStr = new clsStr();
        string[,] m_sDATA = new string[9, 9];
        string m_s;
        //----------------------------
        //　使用済みチェック
        //----------------------------
        m_s = "";
        m_s += " SELECT  ";
        m_s += "    DEN_NO ";                            //  (1) 
        m_s += "   ,COUPON_CODE ";                             //  (2)  
        m_s += " FROM TRAN_POS_KAIKEI ";
        m_s += " WHERE  ";
        m_s += "   COUPON_CODE=" + m_clsStr.StrChange(m_sBCD);
        m_s += " ";
        // Usage is checked only when the code already appears in the transactions. A code never
        // seen there goes straight to the face value lookup.
        if (GetDB().SQL_Select(m_s, m_sDATA) > 0)
        {
            //金券種類別の取得
            int m_i発行 = 0;

            m_s = "";
            m_s += " SELECT  ";
            m_s += "    count(*) ";                            //  (1) 
            m_s += " FROM TRAN_POS_KAIKEI ";
            m_s += " WHERE  ";
            m_s += "     COUPON_CODE=" + m_clsStr.StrChange(m_sBCD);
            m_s += " and KUBUN=3";
            GetDB().SQL_Select(m_s, m_sDATA);
            // The KUBUN=3 count is saved before m_sDATA is reused for the KUBUN=1 count, which
            // lands in [0,0].
            m_i発行 = global.getInt(m_sDATA[0, 0]);

            m_s = "";
            m_s += " SELECT  ";
            m_s += "    count(*) ";                            //  (1) 
            m_s += " FROM TRAN_POS_KAIKEI ";
            m_s += " WHERE  ";
            m_s += "     COUPON_CODE=" + m_clsStr.StrChange(m_sBCD);
            m_s += " and KUBUN=1";
            GetDB().SQL_Select(m_s, m_sDATA);


            //発行−（売上＋充当）≠０の場合はエラー
            if ((global.getInt(m_sDATA[0, 0]) - m_i発行) != 0)
            {
                m_sErr = "使用済みチケットです。";
                return 0;
            }

        }

        //--------------------
        //　金券金額
        //--------------------
        m_s = "";
        m_s += " SELECT  ";
        m_s += "   BCD.BARCODE ";                            //  (1) 
        m_s += "  ,KINKEN.GAKUMEN_GAKU ";               //  (2) 
        m_s += "  ,KINKEN.SET_KINGAKU  ";               //  (3) 
        m_s += "  ,KINKEN.KINKEN_NAME  ";               //(4) 
        m_s += "  ,BCD.SERVICE_KEN_FLG ";               //  (5) 
        // The join matches on both KINKEN_CODE and SHOP_ID, so a barcode needs a voucher row in
        // the same shop.
        m_s += " FROM MST_POS_KINKEN_BARCODE AS BCD INNER JOIN MST_POS_KINKEN AS KINKEN ON (BCD.KINKEN_CODE = KINKEN.KINKEN_CODE) AND (BCD.SHOP_ID = KINKEN.SHOP_ID) ";
        m_s += " WHERE  ";
        m_s += "   BCD.BARCODE=" + m_clsStr.StrChange(m_sBCD);
        if (GetDB().SQL_Select(m_s, m_sDATA) <= 0)
        {
            m_sErr = "金券データが見つかりません。";
            return 0;
        }

        // GAKUMEN_GAKU (index 1) passes through global.getInt before conversion, so it is used as
        // a whole number. SET_KINGAKU is selected but not read.
        decimal m_d金券金額 = Convert.ToDecimal(global.getInt(m_sDATA[0, 1]));
        m_sC_NAME = m_sDATA[0, 3];

        //　サービス券
        if (m_sDATA[0, 4] == "1")
        {
            // A service voucher gets the marker appended to its name and the flag set. The flag is
            // never set to false here, so the caller's starting value decides the other case.
            m_sC_NAME += "(ｻ";
            m_bサ券FLG = true;
        }

        return m_d金券金額;
    }


    /// <summary>
    /// Reads the tender's KAIKEI_KINGAKU straight from the database, looked up by type and ID.
    /// </summary>
    public decimal Get_金券テンダー利用金額(string m_s会計TYPE, string m_s会計CD)
    {
        decimal m_d残 ;

        //-------------------------------
        //　限度額取得
        //-------------------------------
        m_d残 = 0;
        string[,]  m_sData =new string[999,9];
        string     m_s;
        clsStr     m_clsStr =new clsStr();
        long m_l会計TYPE;
        long m_l会計CD;
        // Both codes must parse as long; otherwise 0 is returned without querying. The parsed
        // numbers, not the raw text, go into the SQL.
        if (!long.TryParse(m_s会計TYPE, out m_l会計TYPE) || !long.TryParse(m_s会計CD, out m_l会計CD))
        {
            return m_d残;
        }
        m_s = "Select KAIKEI_KINGAKU From MST_POS_KAIKEI where KAIKEI_TYPE=" + m_l会計TYPE.ToString() + " and KAIKEI_ID=" + m_l会計CD.ToString();
        // No matching row gives 0. Unlike the cached tender lookups, this query has no shop
        // filter, so when several shops share the type and ID, the first returned row is used.
        if (GetDB().SQL_Select(m_s, m_sData) <= 0)
        {
            m_d残 = 0;
        }else{
            // Convert.ToDecimal throws for non-numeric text and gives 0 for null.
            m_d残 =Convert.ToDecimal( m_sData[0, 0]);
        }
        return m_d残;
    }


}
