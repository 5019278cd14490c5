/*
 * Starts the reporter app only when no other process has the same name. It shows a splash, loads
 * settings, then reads the shop type, report mode and handed-over login values into shared global
 * fields. It then blanks those login keys, closes the splash and runs frmMain.
 */
using System;
using System.Windows.Forms;
namespace Beauty_Agent_Reporter
{
	static class Program
	{
		/// <summary>
		/// アプリケーションのメイン エントリ ポイントです。
		/// </summary>
		[STAThread]
		static void Main()
		{
			// 2重起動は False
			if( System.Diagnostics.Process.GetProcessesByName( System.Diagnostics.Process.GetCurrentProcess().ProcessName ).Length > 1 )
			{
				// The count includes this process, so a length above 1 means another copy is
				// already running and this one exits silently.
				return;
			}

			Application.EnableVisualStyles();
			// Both calls must come before any window is created, including the splash.
			Application.SetCompatibleTextRenderingDefault( false );


			//スプラッシュ（プログレスバー）開始
			//-------------------------------------------------------------------
			global.Show_Splash( "ロード開始・・・", "基本データロード中・・・" ,  10 , true );
			//-------------------------------------------------------------------

      System.Threading.Thread.Sleep( 500 );


			// 設定ファイル 読み込みエラー
			if( global.LoadParameter() )
			{
				// LoadParameter returning true means an error, so startup stops before frmMain is
				// created.
				MessageBox.Show( "設定ファイル読み込み中にエラーが発生しました。" );
				return;
			}

			//メニュー画面起動時パラメーター取得
			global.m_iSHOP_TYPE = global.Get_DB_INI_Int( "SYSTEM", "SHOP_TYPE" );
			global.m_iRPT_MODE = global.Get_DB_INI_Int( "SYSTEM", "RPT_MODE" );

			//管理画面からのパラメーターをロード
			global.m_sSTAFF_ID = global.Get_DB_INI    ( "SYSTEM", "RPT_LOGIN_STAFF_ID" );
			// These keys must be read before the Set_DB_INI calls below overwrite them with empty
			// strings.
			global.m_sSTAFF_PW = global.Get_DB_INI    ( "SYSTEM", "RPT_LOGIN_STAFF_PW" );
			global.m_sSTAFF_NAME = global.Get_DB_INI  ( "SYSTEM", "RPT_LOGIN_STAFF_NAME" );


			//ロードしたパラメータは直ぐに値を空に設定する 
			//(設定しないと同じデータでLOGINしてしまうイメージ。要はメニュー画面起動時にログイン画面でIDとPWを入力し、
			//誤って強制でメニュー画面を起動させた場合にログインされない事の対応)
			global.Set_DB_INI( "SYSTEM", "RPT_LOGIN_STAFF_ID", "" );
			global.Set_DB_INI( "SYSTEM", "RPT_LOGIN_STAFF_PW", "" );
			global.Set_DB_INI( "SYSTEM", "RPT_LOGIN_STAFF_NAME", "" );


			//スプラッシュ（プログレスバー）終了
			//-------------------------------------------------------------------
			global.Show_Splash( "", "" , 100 , false );
			//-------------------------------------------------------------------



			Application.Run( new frmMain() );
		}
	}
}
