/*
 * Connects the sales-entry screen's buttons, ten key and menus to the register object cRegi, which
 * holds the slip being entered. Items, quantity changes, payments and line deletions all end in
 * Set_会計計算_proc, which copies the header fields, recalculates, redraws the screen and rewrites the
 * customer display file. A payment that Is_POS_Calc no longer reports as open saves the slip,
 * outputs it and starts a new one. Refunds, register minus and receipts either switch the current
 * slip's type or load another slip into a fresh clsRegi and output that instead.
 */
using System;
using System.IO;
using System.Windows.Forms;
using CButtonLib;

/// <summary>
/// 売上登録画面：ボタンとレジ処理（clsRegi）のつなぎ
/// </summary>
public partial class frm売上登録
{
	/// <summary>
	/// 顧客の読込（USER_ID の顧客を画面に表示）
	/// </summary>
	private void Call_Data(string sUSER_ID)
	{
		// A null ID is stored as an empty string, so later checks against "" treat it as "no
		// customer".
		m_sUSER_ID = sUSER_ID ?? "";
		Set_顧客情報_Proc();
	}

	private void Init_TenKey()
	{
		// Clears the digits entered on the ten key and resets the on-screen value to 0.
		cTisu.Clear();
		lbl_TchSu_Display.Text = "0";
	}

	private void Set_会計_初期化_proc()
	{
		// Only the first m_i会計MAX_Item entries of this list are bound, in this order, to the
		// payment button slots.
		CButton[] btn = { Btn_支払01, Btn_支払02, Btn_支払03, Btn_支払04, Btn_支払05, Btn_支払06, Btn_支払07, Btn_支払08,
			Btn_支払09, Btn_支払10, Btn_支払11, Btn_支払12, Btn_支払13, Btn_支払14, Btn_支払15, Btn_支払16, Btn_支払17,
			Btn_支払18, Btn_支払19, Btn_支払20, Btn_支払21, Btn_支払22 };
		for (int i = 0; i < m_i会計MAX_Item; i++)
		{
			m_Btn_会計[i] = btn[i];
			// An empty Tag marks an unused slot; Btn_支払_共通 passes it on as "", and Set_支払登録_proc
			// ignores "".
			m_Btn_会計[i].Tag = "";
			m_Btn_会計[i].Text = "";
		}
	}

	/// <summary>
	/// 新しい伝票（返品モードも戻す）
	/// </summary>
	private void Set_新規伝票_proc()
	{
		// Replacing cRegi discards every line and payment of the previous slip, so callers must
		// save or output it first.
		cRegi = new clsRegi();
		m_b返金モード = false;
		// -1 means no line is selected; the quantity, delete and detail buttons all test for this.
		m_i明細選択中_DB_LineNo = -1;
		Ctrl_Initialize();
		Panel_アイテム.Visible = true;
		Panel_支払.Visible = false;
	}

	/// <summary>
	/// 計算して表示し、客面表示へ書き出す
	/// </summary>
	private void Set_会計計算_proc()
	{
		// The header is copied from the controls on every recalculation, so a change of customer
		// or staff applies to the next calculation.
		cRegi.m_iUSER_ID = global.getInt(txt_USER_ID.Text);
		cRegi.m_sUSER_NAME = txt_USER_NAME.Text;
		// Get_ValueSplit index 0 is parsed as the ID and index 1 is used as the name, from the
		// same combo text.
		cRegi.m_iMAIN_STAFF_ID = global.getInt(global.Get_ValueSplit(combo_担当者.Text, 0));
		cRegi.m_sMAIN_STAFF_NAME = global.Get_ValueSplit(combo_担当者.Text, 1);
		cRegi.m_i指名FLG = global.getInt(global.Get_ValueSplit(combo_指名.Text, 0));
		cRegi.m_i新顔FLG = global.getInt(global.Get_ValueSplit(combo_新規.Text, 0));
		cRegi.Set_TRAM_POS_TTL_Add();
		cRegi.Set_POS_Calc();
		// The staff name is set after Set_POS_Calc, so the values are already computed when the
		// display and receipt read it.
		cRegi.m_oRs合計.temp_CREATE_STAFF_NAME = global.m_sSTAFF_NAME;
		Set_POS会計_Display();
		Set_客面表示_proc();
	}

	/// <summary>
	/// 客面表示：レシートと同じ形式で ###_CDISPLAY.DAT へ（WRITING.txt を立てて、READING.txt が消えてから書く）
	/// </summary>
	private void Set_客面表示_proc()
	{
		string sPath = global.GetAppPath();
		string sMsg = "";
		try
		{
			// The WRITING.txt flag tells the reader of the display file that a write is in
			// progress.
			File.WriteAllText(sPath + "WRITING.txt", "");
			// Waits at most 20 × 50 ms, about one second, for READING.txt to disappear, then
			// writes anyway.
			for (int i = 0; i < 20 && File.Exists(sPath + "READING.txt"); i++)
			{
				System.Threading.Thread.Sleep(50);
			}
			clsPosPrint.DoPrint(ref cRegi, ref sMsg, sPath + "###_CDISPLAY.DAT");
		}
		catch (Exception ex)
		{
			global.Set_Log("frm売上登録", "Set_客面表示_proc", ex.Message);
		}
		finally
		{
			// Runs even when printing throws, so the WRITING.txt flag is removed in every case.
			File.Delete(sPath + "WRITING.txt");
		}
	}

	/// <summary>
	/// 伝票の出力：印刷、ジャーナル、ドロワー、リアルタイム送信
	/// </summary>
	private void Set_伝票出力_proc()
	{
		string sMsg = "";
		// A print failure only shows a message; the journal, drawer and send steps below still
		// run.
		if (clsPosPrint.DoPrint(ref cRegi, ref sMsg) == false)
		{
			global.Show_ErrorMessage(this, new frmError(), "印刷エラー" + (char)10 + (char)10 + sMsg);
		}
		cRegi.Update_E_Jnl();
		clsPosDrawer.DoDrawerOpen(ref cRegi);
		global.Set_DrawerOpen(cRegi.m_iKUBUN);
		cRegi.Put_Tran();
	}

	#region 商品・会計

	private void Btn_商品_共通_ClickButtonArea(object Sender, MouseEventArgs e)
	{
		// A button with a null or empty Tag has no product assigned, and clicks on it are ignored.
		if (((CButton)Sender).Tag != null && ((CButton)Sender).Tag.ToString() != "")
		{
			Set_商品登録_proc(((CButton)Sender).Tag.ToString());
		}
	}

	//置数した商品コード
	private void Btn_PLU入力_ClickButtonArea(object Sender, MouseEventArgs e)
	{
		string sCODE = cTisu.GetValue().ToString();
		// The ten key is cleared before the lookup, so an unknown code is discarded as well.
		Init_TenKey();
		// A code counts as known only when the master returns a non-empty product name.
		if (global.getStr(global.cMST.Get_商品名(sCODE)) != "")
		{
			Set_商品登録_proc(sCODE);
		}
	}

	private void Set_商品登録_proc(string sCODE)
	{
		// Adds quantity 1 at the master unit price, credited to the staff member currently chosen
		// in the combo.
		cRegi.Set_TRAM_POS_Item_Add(m_sUSER_ID, sCODE, global.cMST.Get_商品名(sCODE), 1, global.cMST.Get_商品単価(sCODE),
			global.cMST.Get_商品部門CODE(sCODE), global.getInt(global.Get_ValueSplit(combo_担当者.Text, 0)),
			global.Get_ValueSplit(combo_担当者.Text, 1), global.cMST.Get_商品作業P(sCODE));
		Set_会計計算_proc();
	}

	private void Btn_支払_共通_ClickButtonArea(object Sender, MouseEventArgs e)
	{
		Set_支払登録_proc(global.getStr((string)((CButton)Sender).Tag));
	}

	//現計（現金）
	private void CBtn_T_現計_ClickButtonArea(object Sender, MouseEventArgs e)
	{
		Set_支払登録_proc(global.cMST.Get_得意先_会計CD("1"));
	}

	/// <summary>
	/// 支払：置数が預り額（置数なしは残額）。払い終わると登録して次の伝票へ
	/// </summary>
	private void Set_支払登録_proc(string sID)
	{
		// Does nothing when the button has no payment code or the slip has no lines yet.
		if (sID == "" || cRegi.m_i明細_LineNo == 0)
		{
			return;
		}
		decimal dc預り = cTisu.GetValue();
		if (dc預り == 0)
		{
			// With nothing entered, the tender is the amount still owed: a total of 5,500 with
			// 2,000 already tendered gives 3,500.
			dc預り = cRegi.m_oRs合計.Goukei_Kingaku_Komi - cRegi.m_oRs合計.AZUKARI_Gaku;
		}
		cRegi.Set_TRAM_POS_KAIKEI_Add(sID, global.cMST.Get_会計_タイプ(sID), global.cMST.Get_会計名(sID), dc預り, "", "", "", "");
		Init_TenKey();
		// The recalculation must run before Is_POS_Calc so the check sees the payment just added.
		Set_会計計算_proc();

		string sErr = "";
		// While this returns true, the slip stays open for further payments.
		if (cRegi.Is_POS_Calc(ref sErr))
		{
			return;
		}
		// The save runs before the output; the customer ID is then cleared so the next slip starts
		// with no customer.
		cRegi.Set_TRAN_DB_UpDate();
		Set_伝票出力_proc();
		m_sUSER_ID = "";
		Set_新規伝票_proc();
	}

	private void CBtn_小計_ClickButtonArea(object Sender, MouseEventArgs e)
	{
		Set_会計計算_proc();
	}

	private void Btn_支払_ClickButtonArea(object Sender, MouseEventArgs e)
	{
		Panel_支払.Visible = true;
		Panel_アイテム.Visible = false;
	}

	private void Btn_もどる_ClickButtonArea(object Sender, MouseEventArgs e)
	{
		Panel_アイテム.Visible = true;
		Panel_支払.Visible = false;
	}

	#endregion

	#region テンキー

	private void CBtn_Ten_ClickButtonArea(object Sender, MouseEventArgs e)
	{
		cTisu.Add(((CButton)Sender).Text);
		// Shown with thousands separators, for example 12345 appears as 12,345.
		lbl_TchSu_Display.Text = cTisu.GetValue().ToString("#,##0");
	}

	//50円～10,000円
	private void CBtn_T_金額_ClickButtonArea(object Sender, MouseEventArgs e)
	{
		// Removes the commas in the button caption before parsing, so "10,000" adds 10000.
		cTisu.Add金額(global.getInt(((CButton)Sender).Text.Replace(",", "")));
		lbl_TchSu_Display.Text = cTisu.GetValue().ToString("#,##0");
	}

	private void CBtn_T_BS_ClickButtonArea(object Sender, MouseEventArgs e)
	{
		cTisu.BackSpace();
		lbl_TchSu_Display.Text = cTisu.GetValue().ToString("#,##0");
	}

	private void CBtn_T_CL_ClickButtonArea(object Sender, MouseEventArgs e)
	{
		Init_TenKey();
	}

	//個数：選択中（なければ最後）の明細の数量を置数にする
	private void CBtn_T_KoSu_ClickButtonArea(object Sender, MouseEventArgs e)
	{
		// With no selection, the last line is used: with 3 lines, index 2.
		int i = m_i明細選択中_DB_LineNo >= 0 ? m_i明細選択中_DB_LineNo : cRegi.m_i明細_LineNo - 1;
		// Zero or an empty ten key leaves the quantity unchanged, but the key is still cleared and
		// the slip recalculated.
		if (i >= 0 && cTisu.GetValue() > 0)
		{
			cRegi.m_oRs明細[i].Suryo = cTisu.GetValue();
		}
		Init_TenKey();
		Set_会計計算_proc();
	}

	#endregion

	#region 明細・取消・その他

	private void ListView_明細_SelectedIndexChanged(object sender, EventArgs e)
	{
		// The list row index is used directly as the index into cRegi.m_oRs明細.
		m_i明細選択中_DB_LineNo = ListView_明細.SelectedIndices.Count > 0 ? ListView_明細.SelectedIndices[0] : -1;
	}

	private void Btn_明細_行取消_ClickButtonArea(object Sender, MouseEventArgs e)
	{
		if (m_i明細選択中_DB_LineNo >= 0)
		{
			cRegi.Set_TRAM_POS_Item_Del(m_i明細選択中_DB_LineNo);
			// The selection is reset after deleting, because the remaining rows' indexes may have
			// shifted.
			m_i明細選択中_DB_LineNo = -1;
			Set_会計計算_proc();
		}
	}

	private void Btn_明細詳細_ClickButtonArea(object Sender, MouseEventArgs e)
	{
		if (m_i明細選択中_DB_LineNo >= 0)
		{
			clsRegi.m_obj明細 ms = cRegi.m_oRs明細[m_i明細選択中_DB_LineNo];
			// Shows the name, department, tax-included unit price × quantity, and the staff member
			// on separate lines.
			global.Show_MSG(this, new frmMsg(), ms.PLU_NAME + Environment.NewLine + global.cMST.Get_部門名(ms.BUMON_ID.ToString())
				+ Environment.NewLine + ms.Tanka_Komi.ToString("#,##0") + " × " + ms.Suryo + Environment.NewLine + ms.work_STAFF_NAME);
		}
	}

	private void Btn_注文取消_ClickButtonArea(object Sender, MouseEventArgs e)
	{
		if (global.Show_MSG_YesNo(this, new frmMsg_YesNo(), "注文を取り消しますか？") == DialogResult.Yes)
		{
			// The totals row is built and flagged with DELETE_FLG before the display is written,
			// and the slip is replaced only afterwards.
			cRegi.Set_TRAM_POS_TTL_Add();
			cRegi.m_oRs合計.DELETE_FLG = 1;     //一括取消：客面表示を消す
			Set_客面表示_proc();
			Set_新規伝票_proc();
		}
	}

	private void Btn_ドロワ開く_ClickButtonArea(object Sender, MouseEventArgs e)
	{
		// A throwaway clsRegi carries only the drawer-open type, so the slip being entered is not
		// touched.
		clsRegi cDrawer = new clsRegi();
		cDrawer.m_iKUBUN = clsRegi.KUBUN_DRAWER_OPNE;
		clsPosDrawer.DoDrawerOpen(ref cDrawer);
		global.Set_DrawerOpen(cDrawer.m_iKUBUN);
	}

	private void Btn_顧客検索_ClickButtonArea(object Sender, MouseEventArgs e)
	{
		string sID = global.Show_DM顧客検索(this, "");
		if (global.getStr(sID) != "")
		{
			Call_Data(sID);
		}
	}

	//新規（来店客）：顧客を外す
	private void Btn_新規_ClickButtonArea(object Sender, MouseEventArgs e)
	{
		Call_Data("");
	}

	private void Btn_受付_ClickButtonArea(object Sender, MouseEventArgs e)
	{
		global.Show_受付管理(this, txt_USER_ID.Text);
	}

	private void Btn_カルテ_ClickButtonArea(object Sender, MouseEventArgs e)
	{
		global.Show_顧客施術カルテ(this, txt_USER_ID.Text);
	}

	/// <summary>
	/// その他：返品／レジマイナス（理由は MST_RIYU）／領収書。伝票No は置数、なければ入力
	/// </summary>
	private void CBtn_その他_ClickButtonArea(object Sender, MouseEventArgs e)
	{
		// The menu is rebuilt on every click, so changes to the reason master show up at once.
		ContextMenuStrip menu = new ContextMenuStrip();
		menu.Items.Add("返品", null, mnu返品_Click);
		ToolStripMenuItem mnuレジマイナス = new ToolStripMenuItem("レジマイナス");
		// Reads reason rows until the end of the array or the first row whose column 2 is null;
		// column 3 is the caption and column 2 the Tag.
		for (int i = 0; i < global.cMST.m_sMST_RIYU.GetLength(0) && global.cMST.m_sMST_RIYU[i, 2] != null; i++)
		{
			mnuレジマイナス.DropDownItems.Add(global.cMST.m_sMST_RIYU[i, 3], null, mnuレジマイナス_Click).Tag = global.cMST.m_sMST_RIYU[i, 2];
		}
		menu.Items.Add(mnuレジマイナス);
		menu.Items.Add("領収書", null, mnu領収書_Click);
		CBtn_その他.ContextMenuStrip = menu;
		menu.Show(CBtn_その他, e.Location);
	}

	private void mnu返品_Click(object sender, EventArgs e)
	{
		m_b返金モード = true;
		// Sets the slip type and the refund flag; the lines already entered stay on the slip and
		// are recalculated.
		cRegi.m_iKUBUN = clsRegi.KUBUN_HENPIN;
		cRegi.Set_取引区分変更_prpc(clsRegi.KUBUN_HENPIN);
		Set_会計計算_proc();
	}

	private void mnuレジマイナス_Click(object sender, EventArgs e)
	{
		string sMsg = "";
		clsRegi c = new clsRegi();
		int iDEN = c.Set_レジマイナス処理_proc(Get_伝票No(), global.getStr((string)((ToolStripItem)sender).Tag), ((ToolStripItem)sender).Text, ref sMsg);
		Set_過去伝票出力_proc(c, iDEN, clsRegi.KUBUN_REGMINUS, sMsg);
	}

	private void mnu領収書_Click(object sender, EventArgs e)
	{
		string sMsg = "";
		clsRegi c = new clsRegi();
		int iDEN = c.Set_領収書発行処理_proc(Get_伝票No(), ref sMsg);
		Set_過去伝票出力_proc(c, iDEN, clsRegi.KUBUN_RYOSYUSYO, sMsg);
	}

	private string Get_伝票No()
	{
		// A ten-key value above zero is used as the slip number; otherwise the user is prompted,
		// and cancelling the prompt returns an empty string.
		string sDEN = cTisu.GetValue() > 0 ? cTisu.GetValue().ToString() : Microsoft.VisualBasic.Interaction.InputBox("伝票Noを入力してください", Label_Title.Text, "", -1, -1);
		Init_TenKey();
		return sDEN;
	}

	/// <summary>
	/// 作った伝票を読み直して出力し、次の伝票へ（入力中の伝票は破棄）
	/// </summary>
	private void Set_過去伝票出力_proc(clsRegi c, int iDEN, int iKUBUN, string sMsg)
	{
		// A negative slip number or a true return from Set_Load_Data_proc is treated as failure,
		// and the current slip is kept.
		if (iDEN < 0 || c.Set_Load_Data_proc(iDEN, ref sMsg))
		{
			global.Show_ErrorMessage(this, new frmError(), sMsg);
			return;
		}
		// Replaces the slip being entered with the loaded one, so any unsaved input is lost.
		cRegi = c;
		cRegi.m_iKUBUN = iKUBUN;
		cRegi.m_oRs合計.temp_CREATE_STAFF_NAME = global.m_sSTAFF_NAME;
		Set_伝票出力_proc();
		Set_新規伝票_proc();
	}

	#endregion
}
