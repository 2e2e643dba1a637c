/*
 * A Windows Forms window that, when its button is clicked, downloads an XML document over HTTP
 * from a fixed local address, loads it into a DataSet, and shows two of its tables, "authors" and
 * "employee", in two stacked grids. Assigning btnRead inside InitializeComponent is what attaches
 * btnRead_Click, because the property setter does the event wiring. Main runs the message loop
 * with a single instance of the form.
 */
namespace WinForm2
{
    public partial class Form1 : System.Windows.Forms.Form
    {

        //フォームがオーバーライドしてコンポーネントの一覧をクリーンアップします。

        public Form1()
        {
            // この呼び出しは Windows フォーム デザイナで必要です。

            InitializeComponent();
            // btnRead stays null until InitializeComponent has run, so this line must come after
            // it; the button then gets keyboard focus when the window opens.
            this.ActiveControl = this.btnRead;
        }
        protected override void Dispose(bool disposing)
        {
            // Only an explicit Dispose call passes true and releases the designer container; a
            // finalizer call skips managed objects and goes straight to the base class.
            if (disposing)
            {
                if (components != null)
                {
                    components.Dispose();
                }
            }
            base.Dispose(disposing);
        }

        internal virtual System.Windows.Forms.Button btnRead
        {
            get
            {
                return _btnRead;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                // The handler is detached from the old button before the new one is stored, so
                // replacing the button leaves no stale subscription or double handler.
                if (_btnRead != null)
                {
                    _btnRead.Click -= new System.EventHandler(btnRead_Click);
                }
                _btnRead = value;
                if (_btnRead != null)
                {
                    _btnRead.Click += new System.EventHandler(btnRead_Click);
                }
            }
        }

        internal virtual System.Windows.Forms.DataGrid DataGrid2
        {
            get
            {
                return _DataGrid2;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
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

        [System.STAThread]
        public static void Main()
        {
            System.Windows.Forms.Application.Run(new Form1());
        }

        internal virtual System.Windows.Forms.DataGrid DataGrid1
        {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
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
            get
            {
                return _DataGrid1;
            }
        }
        private System.Windows.Forms.Button _btnRead;
        private System.Windows.Forms.DataGrid _DataGrid2;
        private System.Windows.Forms.DataGrid _DataGrid1;
        private System.ComponentModel.IContainer components;

        private void InitializeComponent()
        {
            this.DataGrid1 = new System.Windows.Forms.DataGrid();
            this.btnRead = new System.Windows.Forms.Button();
            this.DataGrid2 = new System.Windows.Forms.DataGrid();
            ((System.ComponentModel.ISupportInitialize)(this.DataGrid1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.DataGrid2)).BeginInit();
            this.SuspendLayout();
            //
            //DataGrid1
            //
            this.DataGrid1.DataMember = "";
            this.DataGrid1.HeaderForeColor = System.Drawing.SystemColors.ControlText;
            this.DataGrid1.Location = new System.Drawing.Point(8, 16);
            this.DataGrid1.Name = "DataGrid1";
            this.DataGrid1.Size = new System.Drawing.Size(392, 128);
            this.DataGrid1.TabIndex = 0;
            //
            //btnRead
            //
            this.btnRead.Location = new System.Drawing.Point(280, 280);
            this.btnRead.Name = "btnRead";
            this.btnRead.Size = new System.Drawing.Size(120, 32);
            this.btnRead.TabIndex = 1;
            this.btnRead.Text = "データを表示";
            //
            //DataGrid2
            //
            this.DataGrid2.DataMember = "";
            this.DataGrid2.HeaderForeColor = System.Drawing.SystemColors.ControlText;
            this.DataGrid2.Location = new System.Drawing.Point(8, 144);
            this.DataGrid2.Name = "DataGrid2";
            this.DataGrid2.Size = new System.Drawing.Size(392, 120);
            this.DataGrid2.TabIndex = 2;
            //
            //Form1
            //
            this.AutoScaleBaseSize = new System.Drawing.Size(5, 12);
            this.ClientSize = new System.Drawing.Size(408, 317);
            this.Controls.AddRange(new System.Windows.Forms.Control[] { this.DataGrid2, this.btnRead, this.DataGrid1 });
            this.Name = "Form1";
            this.Text = "フォームに複数テーブルを表示するサンプル";
            ((System.ComponentModel.ISupportInitialize)(this.DataGrid1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.DataGrid2)).EndInit();
            this.ResumeLayout(false);

        }

        /// <summary>
        /// Runs on the UI thread, so the window does not respond while the download and parse are
        /// in progress.
        /// </summary>
        private void btnRead_Click(object sender, System.EventArgs e)
        {
            System.Data.DataSet ds;
            System.IO.Stream sr;
            System.Net.WebClient wc = new System.Net.WebClient();


            //Web サービスからデータを取得するのは、
            //お互いに IP アドレスを意識しないでやりとりしたい場合や、
            //ファイアウォールを超えてやりとりしたい場合等があります。
            //
            //しかし、システムを管理しやすくする、データの信頼性を高めるため、
            //通常は特定の場所で集約管理する構造が一般的です。

            //OpenRead については http://localhost に「データの集約」ページを作っています。
            sr = wc.OpenRead("http://localhost/aspxsamples/smpl02b.aspx");

            try
            {
                //スキーマ付きで、複数テーブルからフィールドを抽出し、「pubs」というデータを作成
                //Dataset は初期化が必要です。
                ds = new System.Data.DataSet("pubs");

                //砂時計に変更
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor;

                //XML データを読み込みます
                System.Xml.XmlReaderSettings settings = new System.Xml.XmlReaderSettings();
                // With DTDs prohibited, a document containing a DOCTYPE makes the reader throw
                // instead of parsing.
                settings.DtdProcessing = System.Xml.DtdProcessing.Prohibit;
                // With no resolver, external entities and schemas are never fetched.
                settings.XmlResolver = null;
                using (System.Xml.XmlReader reader = System.Xml.XmlReader.Create(sr, settings))
                {
                    // ReadXml uses an inline schema if the document has one, otherwise it infers
                    // tables, so table names come from the XML element names.
                    ds.ReadXml(reader);
                }

                //DataGrid はまずデータソースをセットしてから、
                //DataMember で表示するテーブルを指定します。
                //このサンプルでは、親テーブルと子テーブルの２つを表示します。
                DataGrid1.DataSource = ds;
                // The DataMember values must match table names that ReadXml created in ds.
                DataGrid1.DataMember = "authors";
                DataGrid1.CaptionText = "「authors」テーブル";

                DataGrid2.DataSource = ds;
                DataGrid2.DataMember = "employee";
                DataGrid2.CaptionText = "「employee」テーブル";
            }
            finally
            {
                //最後に Stream オブジェクトを Close しておきます。
                sr.Close();
                // The finally block runs whether parsing succeeds or throws, closing the stream
                // before disposing the client.
                wc.Dispose();
            }
        }
    }
}
