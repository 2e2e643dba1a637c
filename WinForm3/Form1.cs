/*
 * A Windows Forms window that downloads XML over HTTP when its button is clicked and loads it into
 * a DataSet. It binds three grids to the "authors", "employee" and "table1" tables. The rows of
 * "table1" then decide which of the three checkboxes in the group box stay visible. Each control
 * is reached through a property that wraps a private field, and only the button's setter hooks up
 * an event, so btnRead_Click fires only because InitializeComponent assigns btnRead through that
 * property.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using System.Data;
using System.Runtime.CompilerServices;

namespace WinForm3
{
	public class Form1 : System.Windows.Forms.Form
	{		
		/// <summary>
		/// Windows Forms needs a single-threaded apartment for its COM-based features, so the entry
		/// point must carry this attribute.
		/// </summary>
		[STAThread]
		public static void Main() 
		{
			// Run shows the form and pumps messages, returning only after the form closes.
			System.Windows.Forms.Application.Run( new Form1() );
		}
		
		// コンストラクタ
		public Form1() 
		{
			// InitializeComponent must run first, because btnRead stays null until it assigns the
			// button.
			InitializeComponent();
			// Gives the button initial focus so that Enter or Space starts the load.
			this.ActiveControl = this.btnRead;
		}

		#region Windows フォーム デザイナで生成されたコード 

		//フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
		protected override void Dispose( bool disposing )
		{
			// Managed components are released only on an explicit Dispose; when disposing is
			// false, just the base class runs.
			if( disposing )
				if (components != null)
					components.Dispose();
						
			base.Dispose( disposing );
		}

        // メモ : 以下のプロシージャは Windows フォーム デザイナで必要です。
        // Windows フォーム デザイナを使用して変更してください。 
        // コード エディタは使用しないでください。
        [System.Diagnostics.DebuggerStepThrough()] private void InitializeComponent()
        {
            this.DataGrid1 = new System.Windows.Forms.DataGrid();
            this.btnRead = new System.Windows.Forms.Button();
            this.DataGrid2 = new System.Windows.Forms.DataGrid();
            this.DataGrid3 = new System.Windows.Forms.DataGrid();
            this.CheckBox3 = new System.Windows.Forms.CheckBox();
            this.CheckBox2 = new System.Windows.Forms.CheckBox();
            this.CheckBox1 = new System.Windows.Forms.CheckBox();
            this.GroupBox1 = new System.Windows.Forms.GroupBox();
            ((System.ComponentModel.ISupportInitialize)(this.DataGrid1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.DataGrid2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.DataGrid3)).BeginInit();
            this.GroupBox1.SuspendLayout();
            this.SuspendLayout();
            // 
            // DataGrid1
            // 
            this.DataGrid1.DataMember = "";
            this.DataGrid1.HeaderForeColor = System.Drawing.SystemColors.ControlText;
            this.DataGrid1.Location = new System.Drawing.Point(8, 16);
            this.DataGrid1.Name = "DataGrid1";
            this.DataGrid1.Size = new System.Drawing.Size(520, 128);
            this.DataGrid1.TabIndex = 0;
            // 
            // btnRead
            // 
            this.btnRead.Location = new System.Drawing.Point(8, 336);
            this.btnRead.Name = "btnRead";
            this.btnRead.Size = new System.Drawing.Size(120, 32);
            this.btnRead.TabIndex = 1;
            this.btnRead.Text = "データを表示";
            // 
            // DataGrid2
            // 
            this.DataGrid2.DataMember = "";
            this.DataGrid2.HeaderForeColor = System.Drawing.SystemColors.ControlText;
            this.DataGrid2.Location = new System.Drawing.Point(8, 144);
            this.DataGrid2.Name = "DataGrid2";
            this.DataGrid2.Size = new System.Drawing.Size(520, 120);
            this.DataGrid2.TabIndex = 2;
            // 
            // DataGrid3
            // 
            this.DataGrid3.DataMember = "";
            this.DataGrid3.HeaderForeColor = System.Drawing.SystemColors.ControlText;
            this.DataGrid3.Location = new System.Drawing.Point(344, 264);
            this.DataGrid3.Name = "DataGrid3";
            this.DataGrid3.Size = new System.Drawing.Size(184, 104);
            this.DataGrid3.TabIndex = 4;
            // 
            // CheckBox3
            // 
            this.CheckBox3.Location = new System.Drawing.Point(224, 16);
            this.CheckBox3.Name = "CheckBox3";
            this.CheckBox3.Size = new System.Drawing.Size(88, 24);
            this.CheckBox3.TabIndex = 2;
            this.CheckBox3.Text = "CheckBox3";
            // 
            // CheckBox2
            // 
            this.CheckBox2.Location = new System.Drawing.Point(112, 16);
            this.CheckBox2.Name = "CheckBox2";
            this.CheckBox2.Size = new System.Drawing.Size(88, 24);
            this.CheckBox2.TabIndex = 1;
            this.CheckBox2.Text = "CheckBox2";
            // 
            // CheckBox1
            // 
            this.CheckBox1.Location = new System.Drawing.Point(8, 16);
            this.CheckBox1.Name = "CheckBox1";
            this.CheckBox1.Size = new System.Drawing.Size(88, 24);
            this.CheckBox1.TabIndex = 0;
            this.CheckBox1.Text = "CheckBox1";
            // 
            // GroupBox1
            // 
            this.GroupBox1.Controls.AddRange(new System.Windows.Forms.Control[] {
                                        this.CheckBox3,
                                        this.CheckBox2,
                                        this.CheckBox1});
            this.GroupBox1.Location = new System.Drawing.Point(8, 272);
            this.GroupBox1.Name = "GroupBox1";
            this.GroupBox1.Size = new System.Drawing.Size(328, 48);
            this.GroupBox1.TabIndex = 3;
            this.GroupBox1.TabStop = false;
            this.GroupBox1.Text = "GroupBox1";
            // 
            // Form1
            // 
            this.AutoScaleBaseSize = new System.Drawing.Size(5, 12);
            this.ClientSize = new System.Drawing.Size(536, 373);
            this.Controls.AddRange(new System.Windows.Forms.Control[] {
                                        this.GroupBox1,
                                        this.DataGrid2,
                                        this.btnRead,
                                        this.DataGrid1,
                                        this.DataGrid3});
            this.Name = "Form1";
            this.Text = "フォームに複数テーブルを表示し、表示要素を制御するサンプル";
            ((System.ComponentModel.ISupportInitialize)(this.DataGrid1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.DataGrid2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.DataGrid3)).EndInit();
            this.GroupBox1.ResumeLayout(false);
            this.ResumeLayout(false);

        }

		#endregion
		
		/// <summary>
		/// Like the other control properties except btnRead, this setter only stores the field.
		/// Synchronized locks on the form instance while the value is replaced.
		/// </summary>
		internal virtual System.Windows.Forms.DataGrid DataGrid3
		{
			[System.Diagnostics.DebuggerStepThrough()]
			get
			{
				return _DataGrid3;
			}
			[System.Diagnostics.DebuggerStepThrough()]
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				if (_DataGrid3 != null)
				{
				}
				_DataGrid3 = value;
				if (_DataGrid3 != null)
				{
				}
			}
		}
		
		internal virtual System.Windows.Forms.DataGrid DataGrid2
		{
			[System.Diagnostics.DebuggerStepThrough()]
			get
			{
				return _DataGrid2;
			}
			[System.Diagnostics.DebuggerStepThrough()]
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				if (_DataGrid2 != null)
				{
				}
				_DataGrid2 = value;
				if (_DataGrid2 != null)
				{
				}
			}
		}
		
		/// <summary>
		/// The setter detaches the click handler from the old button before attaching it to the new
		/// one, so a button never gets a duplicate handler, and setting null leaves none attached.
		/// </summary>
		internal virtual System.Windows.Forms.Button btnRead
		{
			[System.Diagnostics.DebuggerStepThrough()]
			get
			{
				return _btnRead;
			}
			[System.Diagnostics.DebuggerStepThrough()]
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				if (_btnRead != null)
					_btnRead.Click -= new System.EventHandler(this.btnRead_Click);
				_btnRead = value;
				if (_btnRead != null)
					_btnRead.Click += new System.EventHandler(this.btnRead_Click);
			}
		}
		
		internal virtual System.Windows.Forms.GroupBox GroupBox1
		{
			[System.Diagnostics.DebuggerStepThrough()]
			get
			{
				return _GroupBox1;
			}
			[System.Diagnostics.DebuggerStepThrough()]
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				if (_GroupBox1 != null)
				{
				}
				_GroupBox1 = value;
				if (_GroupBox1 != null)
				{
				}
			}
		}
		
		internal virtual System.Windows.Forms.CheckBox CheckBox1
		{
			[System.Diagnostics.DebuggerStepThrough()]
			get
			{
				return _CheckBox1;
			}
			[System.Diagnostics.DebuggerStepThrough()]
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				if (_CheckBox1 != null)
				{
				}
				_CheckBox1 = value;
				if (_CheckBox1 != null)
				{
				}
			}
		}
		
		internal virtual System.Windows.Forms.CheckBox CheckBox2
		{
			[System.Diagnostics.DebuggerStepThrough()]
			get
			{
				return _CheckBox2;
			}
			[System.Diagnostics.DebuggerStepThrough()]
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				if (_CheckBox2 != null)
				{
				}
				_CheckBox2 = value;
				if (_CheckBox2 != null)
				{
				}
			}
		}
		
		internal virtual System.Windows.Forms.CheckBox CheckBox3
		{
			[System.Diagnostics.DebuggerStepThrough()]
			get
			{
				return _CheckBox3;
			}
			[System.Diagnostics.DebuggerStepThrough()]
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				if (_CheckBox3 != null)
				{
				}
				_CheckBox3 = value;
				if (_CheckBox3 != null)
				{
				}
			}
		}
		
		internal virtual System.Windows.Forms.DataGrid DataGrid1
		{
			[System.Diagnostics.DebuggerStepThrough()]
			get
			{
				return _DataGrid1;
			}
			[System.Diagnostics.DebuggerStepThrough()]
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				if (_DataGrid1 != null)
				{
				}
				_DataGrid1 = value;
				if (_DataGrid1 != null)
				{
				}
			}
		}
		private System.Windows.Forms.Button _btnRead;
		private System.Windows.Forms.DataGrid _DataGrid2;
		private System.Windows.Forms.DataGrid _DataGrid1;
		private System.Windows.Forms.DataGrid _DataGrid3;
		private System.Windows.Forms.CheckBox _CheckBox3;
		private System.Windows.Forms.CheckBox _CheckBox2;
		private System.Windows.Forms.GroupBox _GroupBox1;
		private System.Windows.Forms.CheckBox _CheckBox1;
		/// <summary>
		/// Container that Dispose releases; it is null unless something assigns it.
		/// </summary>
		private System.ComponentModel.IContainer components;

        private void btnRead_Click(object sender, System.EventArgs e) 
        {
            System.Data.DataSet ds;
            int i;
			// The client and the stream it opens are both released in the finally block below.
			System.Net.WebClient client = new System.Net.WebClient();
			System.IO.Stream xmlData;

			// XMLデータを扱うためのHTTPリクエストを発行し、XMLデータを受け取る
            xmlData = client.OpenRead("http://localhost/aspxsamples/smpl02c.aspx");

            // Once the stream is open, the finally block closes it even if ReadXml or a grid
            // binding throws.
            try
            {
                // ReadXml infers a schema from the XML, and each repeated element becomes a table
                // named after that element.
                ds = new DataSet("pubs");   // データセットオブジェクトを定義
                ds.ReadXml(xmlData);        // xmlファイルによるデータセットの生成

                // DataGrid1を初期化 Tables[0]を表示
                DataGrid1.DataSource = ds;
                // Every grid shares the same DataSet and differs only in DataMember, which must
                // match a table name inferred from the XML.
                DataGrid1.DataMember = "authors";
                DataGrid1.CaptionText = "「authors」テーブル";
                // DataGrid2を初期化 Tables[1]を表示
                DataGrid2.DataSource = ds;
                DataGrid2.DataMember = "employee";
                DataGrid2.CaptionText = "「employee」テーブル";
                // DataGrid3を初期化 Tables[2]を表示
                DataGrid3.DataSource = ds;
                DataGrid3.DataMember = "table1";
                DataGrid3.CaptionText = "「table1」テーブル";

                // 各フィールドの表示を変更することで、チェックボックスで制御してみる
                for (i = 0; i <= (ds.Tables["table1"].Rows.Count-1); i++){
                    // Row i of "table1" drives the checkbox at position i, so only rows 0 to 2 have an
                    // effect and extra rows are ignored. A box is hidden when its field1 parses to
                    // zero; it is never made visible again, so one zero hides it for the rest of the
                    // form's life. A field1 that does not parse as a number throws here.
                    if(Microsoft.VisualBasic.CompilerServices.DoubleType.FromString(ds.Tables["table1"].Rows[i]["field1", System.Data.DataRowVersion.Current].ToString()) == 0.0){
                        // DoubleType.FromString turns text such as "0" or "0.0" into 0.0. With
                        // field1 values "5", "0", "0", rows 1 and 2 hide CheckBox2 and CheckBox3
                        // and leave CheckBox1 shown.
                        switch(i){                        
                        case 0:
                            CheckBox1.Visible = false;
                            break;

                        case 1:
                            CheckBox2.Visible = false;
                            break;

                        case 2:
                            CheckBox3.Visible = false;
                            break;
                        }                    
                    }
                }
            }
            finally
            {
                // The stream is closed before the client is disposed.
                xmlData.Close();
                client.Dispose();
            }
        }        
	}
}
