partial class askLicence
{
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
    {
        if (disposing && (components != null))
        {
            components.Dispose();
        }
        base.Dispose(disposing);
    }

    #region Windows Form Designer generated code

    /// <summary>
    /// Required method for Designer support - do not modify
    /// the contents of this method with the code editor.
    /// </summary>
    private void InitializeComponent()
    {
        System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(askLicence));
        this.EndpointBtn = new System.Windows.Forms.Button();
        this.serveurCheckBTN = new System.Windows.Forms.Button();
        this.label1 = new System.Windows.Forms.Label();
        this.RadioButton_français = new System.Windows.Forms.RadioButton();
        this.RadioButton_anglais = new System.Windows.Forms.RadioButton();
        this.OldLicencesPanel = new System.Windows.Forms.Panel();
        this.ButtonOK2 = new System.Windows.Forms.Button();
        this.website = new System.Windows.Forms.TextBox();
        this.obtenirConfirmationBtn = new System.Windows.Forms.Button();
        this.label10 = new System.Windows.Forms.Label();
        this.label8 = new System.Windows.Forms.Label();
        this.webConfirmationTxb = new System.Windows.Forms.TextBox();
        this.UserLicencesPanel = new System.Windows.Forms.Panel();
        this.ValidateBtn = new System.Windows.Forms.Button();
        this.ConfigPnl = new System.Windows.Forms.Panel();
        this.SrvLicenceLbl = new System.Windows.Forms.Label();
        this.ServeurTxt = new System.Windows.Forms.TextBox();
        this.SrvProxyLbl = new System.Windows.Forms.Label();
        this.ProxyTxtBox = new System.Windows.Forms.TextBox();
        this.ConfigChbx = new System.Windows.Forms.CheckBox();
        this.ErrorSaveAuthsLbl = new System.Windows.Forms.Label();
        this.BorrowPanel = new System.Windows.Forms.Panel();
        this.label6 = new System.Windows.Forms.Label();
        this.userLicenceNbDayBorrowTxtBox = new System.Windows.Forms.TextBox();
        this.UserLicenceReservationBtn = new System.Windows.Forms.Button();
        this.label5 = new System.Windows.Forms.Label();
        this.MDPForgottenBtn = new System.Windows.Forms.Button();
        this.UserNameTxtBox = new System.Windows.Forms.TextBox();
        this.CodeTxtBox = new System.Windows.Forms.TextBox();
        this.label4 = new System.Windows.Forms.Label();
        this.label3 = new System.Windows.Forms.Label();
        this.panel1 = new System.Windows.Forms.Panel();
        this.Title2Lbl = new System.Windows.Forms.Label();
        this.LicencePnl = new System.Windows.Forms.Panel();
        this.TitlePnl = new System.Windows.Forms.Panel();
        this.label7 = new System.Windows.Forms.Label();
        this.OldLicencesRdBtn = new System.Windows.Forms.RadioButton();
        this.FlottantesRdBtn = new System.Windows.Forms.RadioButton();
        this.LicenceUserRdBtn = new System.Windows.Forms.RadioButton();
        this.jours = new System.Windows.Forms.Label();
        this.label2 = new System.Windows.Forms.Label();
        this.nbDayBorrowTxb = new System.Windows.Forms.TextBox();
        this.BorrrowButton = new System.Windows.Forms.Button();
        this.bottomPnl = new System.Windows.Forms.Panel();
        this.PictureBox4 = new System.Windows.Forms.PictureBox();
        this.PictureBox5 = new System.Windows.Forms.PictureBox();
        this.HelpBtn = new System.Windows.Forms.Button();
        this.CenterPnl = new System.Windows.Forms.Panel();
        this.OldLicencesPanel.SuspendLayout();
        this.UserLicencesPanel.SuspendLayout();
        this.ConfigPnl.SuspendLayout();
        this.BorrowPanel.SuspendLayout();
        this.panel1.SuspendLayout();
        this.LicencePnl.SuspendLayout();
        this.TitlePnl.SuspendLayout();
        this.bottomPnl.SuspendLayout();
        ((System.ComponentModel.ISupportInitialize)(this.PictureBox4)).BeginInit();
        ((System.ComponentModel.ISupportInitialize)(this.PictureBox5)).BeginInit();
        this.SuspendLayout();
        // 
        // EndpointBtn
        // 
        resources.ApplyResources(this.EndpointBtn, "EndpointBtn");
        this.EndpointBtn.BackColor = System.Drawing.Color.Transparent;
        this.EndpointBtn.FlatAppearance.BorderColor = System.Drawing.Color.DimGray;
        this.EndpointBtn.Name = "EndpointBtn";
        this.EndpointBtn.UseVisualStyleBackColor = false;
        this.EndpointBtn.Click += new System.EventHandler(this.EndpointBtn_Click);
        // 
        // serveurCheckBTN
        // 
        resources.ApplyResources(this.serveurCheckBTN, "serveurCheckBTN");
        this.serveurCheckBTN.BackColor = System.Drawing.Color.Transparent;
        this.serveurCheckBTN.FlatAppearance.BorderColor = System.Drawing.Color.DimGray;
        this.serveurCheckBTN.Name = "serveurCheckBTN";
        this.serveurCheckBTN.UseVisualStyleBackColor = false;
        this.serveurCheckBTN.Click += new System.EventHandler(this.ServeurCheckBTN_Click);
        // 
        // label1
        // 
        resources.ApplyResources(this.label1, "label1");
        this.label1.ForeColor = System.Drawing.Color.Black;
        this.label1.Name = "label1";
        // 
        // RadioButton_français
        // 
        resources.ApplyResources(this.RadioButton_français, "RadioButton_français");
        this.RadioButton_français.Checked = true;
        this.RadioButton_français.Name = "RadioButton_français";
        this.RadioButton_français.TabStop = true;
        this.RadioButton_français.UseVisualStyleBackColor = true;
        this.RadioButton_français.CheckedChanged += new System.EventHandler(this.RadioButton_français_CheckedChanged);
        // 
        // RadioButton_anglais
        // 
        resources.ApplyResources(this.RadioButton_anglais, "RadioButton_anglais");
        this.RadioButton_anglais.Name = "RadioButton_anglais";
        this.RadioButton_anglais.UseVisualStyleBackColor = true;
        // 
        // OldLicencesPanel
        // 
        resources.ApplyResources(this.OldLicencesPanel, "OldLicencesPanel");
        this.OldLicencesPanel.BackColor = System.Drawing.Color.Transparent;
        this.OldLicencesPanel.Controls.Add(this.ButtonOK2);
        this.OldLicencesPanel.Controls.Add(this.website);
        this.OldLicencesPanel.Controls.Add(this.obtenirConfirmationBtn);
        this.OldLicencesPanel.Controls.Add(this.label10);
        this.OldLicencesPanel.Controls.Add(this.label8);
        this.OldLicencesPanel.Controls.Add(this.webConfirmationTxb);
        this.OldLicencesPanel.Name = "OldLicencesPanel";
        // 
        // ButtonOK2
        // 
        resources.ApplyResources(this.ButtonOK2, "ButtonOK2");
        this.ButtonOK2.BackColor = System.Drawing.Color.White;
        this.ButtonOK2.FlatAppearance.BorderColor = System.Drawing.Color.DimGray;
        this.ButtonOK2.Name = "ButtonOK2";
        this.ButtonOK2.UseVisualStyleBackColor = false;
        this.ButtonOK2.Click += new System.EventHandler(this.Ok_Click);
        // 
        // website
        // 
        resources.ApplyResources(this.website, "website");
        this.website.BorderStyle = System.Windows.Forms.BorderStyle.None;
        this.website.Name = "website";
        this.website.ReadOnly = true;
        // 
        // obtenirConfirmationBtn
        // 
        resources.ApplyResources(this.obtenirConfirmationBtn, "obtenirConfirmationBtn");
        this.obtenirConfirmationBtn.BackColor = System.Drawing.Color.White;
        this.obtenirConfirmationBtn.FlatAppearance.BorderColor = System.Drawing.Color.DimGray;
        this.obtenirConfirmationBtn.Name = "obtenirConfirmationBtn";
        this.obtenirConfirmationBtn.UseVisualStyleBackColor = false;
        this.obtenirConfirmationBtn.Click += new System.EventHandler(this.ObtenirConfirmationBtn_Click);
        // 
        // label10
        // 
        resources.ApplyResources(this.label10, "label10");
        this.label10.Name = "label10";
        // 
        // label8
        // 
        resources.ApplyResources(this.label8, "label8");
        this.label8.ForeColor = System.Drawing.Color.Black;
        this.label8.Name = "label8";
        // 
        // webConfirmationTxb
        // 
        resources.ApplyResources(this.webConfirmationTxb, "webConfirmationTxb");
        this.webConfirmationTxb.Name = "webConfirmationTxb";
        // 
        // UserLicencesPanel
        // 
        resources.ApplyResources(this.UserLicencesPanel, "UserLicencesPanel");
        this.UserLicencesPanel.BackColor = System.Drawing.Color.Transparent;
        this.UserLicencesPanel.Controls.Add(this.ValidateBtn);
        this.UserLicencesPanel.Controls.Add(this.ConfigPnl);
        this.UserLicencesPanel.Controls.Add(this.ConfigChbx);
        this.UserLicencesPanel.Controls.Add(this.ErrorSaveAuthsLbl);
        this.UserLicencesPanel.Controls.Add(this.BorrowPanel);
        this.UserLicencesPanel.Controls.Add(this.MDPForgottenBtn);
        this.UserLicencesPanel.Controls.Add(this.UserNameTxtBox);
        this.UserLicencesPanel.Controls.Add(this.CodeTxtBox);
        this.UserLicencesPanel.Controls.Add(this.label4);
        this.UserLicencesPanel.Controls.Add(this.label3);
        this.UserLicencesPanel.Name = "UserLicencesPanel";
        // 
        // ValidateBtn
        // 
        resources.ApplyResources(this.ValidateBtn, "ValidateBtn");
        this.ValidateBtn.FlatAppearance.BorderColor = System.Drawing.Color.DimGray;
        this.ValidateBtn.Name = "ValidateBtn";
        this.ValidateBtn.UseVisualStyleBackColor = false;
        this.ValidateBtn.Click += new System.EventHandler(this.ValidateBtn_Click);
        // 
        // ConfigPnl
        // 
        resources.ApplyResources(this.ConfigPnl, "ConfigPnl");
        this.ConfigPnl.BackColor = System.Drawing.Color.Transparent;
        this.ConfigPnl.Controls.Add(this.SrvLicenceLbl);
        this.ConfigPnl.Controls.Add(this.ServeurTxt);
        this.ConfigPnl.Controls.Add(this.SrvProxyLbl);
        this.ConfigPnl.Controls.Add(this.ProxyTxtBox);
        this.ConfigPnl.Name = "ConfigPnl";
        // 
        // SrvLicenceLbl
        // 
        resources.ApplyResources(this.SrvLicenceLbl, "SrvLicenceLbl");
        this.SrvLicenceLbl.Name = "SrvLicenceLbl";
        // 
        // ServeurTxt
        // 
        resources.ApplyResources(this.ServeurTxt, "ServeurTxt");
        this.ServeurTxt.Name = "ServeurTxt";
        this.ServeurTxt.Leave += new System.EventHandler(this.ServeurTxt_Leave);
        // 
        // SrvProxyLbl
        // 
        resources.ApplyResources(this.SrvProxyLbl, "SrvProxyLbl");
        this.SrvProxyLbl.Name = "SrvProxyLbl";
        // 
        // ProxyTxtBox
        // 
        resources.ApplyResources(this.ProxyTxtBox, "ProxyTxtBox");
        this.ProxyTxtBox.Name = "ProxyTxtBox";
        // 
        // ConfigChbx
        // 
        resources.ApplyResources(this.ConfigChbx, "ConfigChbx");
        this.ConfigChbx.Name = "ConfigChbx";
        this.ConfigChbx.UseVisualStyleBackColor = true;
        this.ConfigChbx.CheckedChanged += new System.EventHandler(this.ConfigChbx_CheckedChanged);
        // 
        // ErrorSaveAuthsLbl
        // 
        resources.ApplyResources(this.ErrorSaveAuthsLbl, "ErrorSaveAuthsLbl");
        this.ErrorSaveAuthsLbl.BackColor = System.Drawing.Color.White;
        this.ErrorSaveAuthsLbl.Name = "ErrorSaveAuthsLbl";
        // 
        // BorrowPanel
        // 
        resources.ApplyResources(this.BorrowPanel, "BorrowPanel");
        this.BorrowPanel.Controls.Add(this.label6);
        this.BorrowPanel.Controls.Add(this.userLicenceNbDayBorrowTxtBox);
        this.BorrowPanel.Controls.Add(this.UserLicenceReservationBtn);
        this.BorrowPanel.Controls.Add(this.label5);
        this.BorrowPanel.Name = "BorrowPanel";
        // 
        // label6
        // 
        resources.ApplyResources(this.label6, "label6");
        this.label6.Name = "label6";
        // 
        // userLicenceNbDayBorrowTxtBox
        // 
        resources.ApplyResources(this.userLicenceNbDayBorrowTxtBox, "userLicenceNbDayBorrowTxtBox");
        this.userLicenceNbDayBorrowTxtBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.userLicenceNbDayBorrowTxtBox.Name = "userLicenceNbDayBorrowTxtBox";
        this.userLicenceNbDayBorrowTxtBox.Leave += new System.EventHandler(this.UserLicenceNbDayBorrowTxtBox_Leave);
        // 
        // UserLicenceReservationBtn
        // 
        resources.ApplyResources(this.UserLicenceReservationBtn, "UserLicenceReservationBtn");
        this.UserLicenceReservationBtn.FlatAppearance.BorderColor = System.Drawing.Color.DimGray;
        this.UserLicenceReservationBtn.Name = "UserLicenceReservationBtn";
        this.UserLicenceReservationBtn.UseVisualStyleBackColor = false;
        this.UserLicenceReservationBtn.Click += new System.EventHandler(this.UserLicenceReservation_Click);
        // 
        // label5
        // 
        resources.ApplyResources(this.label5, "label5");
        this.label5.Name = "label5";
        // 
        // MDPForgottenBtn
        // 
        resources.ApplyResources(this.MDPForgottenBtn, "MDPForgottenBtn");
        this.MDPForgottenBtn.FlatAppearance.BorderColor = System.Drawing.Color.DimGray;
        this.MDPForgottenBtn.Name = "MDPForgottenBtn";
        this.MDPForgottenBtn.UseVisualStyleBackColor = false;
        this.MDPForgottenBtn.Click += new System.EventHandler(this.MDPForgottenBtn_Click);
        // 
        // UserNameTxtBox
        // 
        resources.ApplyResources(this.UserNameTxtBox, "UserNameTxtBox");
        this.UserNameTxtBox.Name = "UserNameTxtBox";
        // 
        // CodeTxtBox
        // 
        resources.ApplyResources(this.CodeTxtBox, "CodeTxtBox");
        this.CodeTxtBox.Name = "CodeTxtBox";
        this.CodeTxtBox.UseSystemPasswordChar = true;
        // 
        // label4
        // 
        resources.ApplyResources(this.label4, "label4");
        this.label4.Name = "label4";
        // 
        // label3
        // 
        resources.ApplyResources(this.label3, "label3");
        this.label3.Name = "label3";
        // 
        // panel1
        // 
        resources.ApplyResources(this.panel1, "panel1");
        this.panel1.Controls.Add(this.Title2Lbl);
        this.panel1.Controls.Add(this.UserLicencesPanel);
        this.panel1.Controls.Add(this.LicencePnl);
        this.panel1.Controls.Add(this.OldLicencesPanel);
        this.panel1.Controls.Add(this.label1);
        this.panel1.Controls.Add(this.serveurCheckBTN);
        this.panel1.Controls.Add(this.EndpointBtn);
        this.panel1.Controls.Add(this.jours);
        this.panel1.Controls.Add(this.label2);
        this.panel1.Controls.Add(this.nbDayBorrowTxb);
        this.panel1.Controls.Add(this.BorrrowButton);
        this.panel1.Controls.Add(this.bottomPnl);
        this.panel1.Controls.Add(this.CenterPnl);
        this.panel1.Name = "panel1";
        // 
        // Title2Lbl
        // 
        resources.ApplyResources(this.Title2Lbl, "Title2Lbl");
        this.Title2Lbl.BackColor = System.Drawing.Color.Transparent;
        this.Title2Lbl.ForeColor = System.Drawing.Color.DimGray;
        this.Title2Lbl.Name = "Title2Lbl";
        // 
        // LicencePnl
        // 
        this.LicencePnl.BackColor = System.Drawing.Color.WhiteSmoke;
        this.LicencePnl.Controls.Add(this.TitlePnl);
        this.LicencePnl.Controls.Add(this.OldLicencesRdBtn);
        this.LicencePnl.Controls.Add(this.FlottantesRdBtn);
        this.LicencePnl.Controls.Add(this.LicenceUserRdBtn);
        resources.ApplyResources(this.LicencePnl, "LicencePnl");
        this.LicencePnl.Name = "LicencePnl";
        // 
        // TitlePnl
        // 
        this.TitlePnl.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(196)))), ((int)(((byte)(205)))), ((int)(((byte)(210)))));
        this.TitlePnl.Controls.Add(this.label7);
        resources.ApplyResources(this.TitlePnl, "TitlePnl");
        this.TitlePnl.Name = "TitlePnl";
        // 
        // label7
        // 
        resources.ApplyResources(this.label7, "label7");
        this.label7.Name = "label7";
        // 
        // OldLicencesRdBtn
        // 
        resources.ApplyResources(this.OldLicencesRdBtn, "OldLicencesRdBtn");
        this.OldLicencesRdBtn.Name = "OldLicencesRdBtn";
        this.OldLicencesRdBtn.UseVisualStyleBackColor = true;
        this.OldLicencesRdBtn.CheckedChanged += new System.EventHandler(this.LicenceTypeRdBtn_CheckedChanged);
        // 
        // FlottantesRdBtn
        // 
        resources.ApplyResources(this.FlottantesRdBtn, "FlottantesRdBtn");
        this.FlottantesRdBtn.Name = "FlottantesRdBtn";
        this.FlottantesRdBtn.UseVisualStyleBackColor = true;
        this.FlottantesRdBtn.CheckedChanged += new System.EventHandler(this.LicenceTypeRdBtn_CheckedChanged);
        // 
        // LicenceUserRdBtn
        // 
        resources.ApplyResources(this.LicenceUserRdBtn, "LicenceUserRdBtn");
        this.LicenceUserRdBtn.Checked = true;
        this.LicenceUserRdBtn.Name = "LicenceUserRdBtn";
        this.LicenceUserRdBtn.TabStop = true;
        this.LicenceUserRdBtn.UseVisualStyleBackColor = true;
        this.LicenceUserRdBtn.CheckedChanged += new System.EventHandler(this.LicenceTypeRdBtn_CheckedChanged);
        // 
        // jours
        // 
        resources.ApplyResources(this.jours, "jours");
        this.jours.Name = "jours";
        // 
        // label2
        // 
        resources.ApplyResources(this.label2, "label2");
        this.label2.Name = "label2";
        // 
        // nbDayBorrowTxb
        // 
        resources.ApplyResources(this.nbDayBorrowTxb, "nbDayBorrowTxb");
        this.nbDayBorrowTxb.Name = "nbDayBorrowTxb";
        // 
        // BorrrowButton
        // 
        resources.ApplyResources(this.BorrrowButton, "BorrrowButton");
        this.BorrrowButton.BackColor = System.Drawing.Color.Transparent;
        this.BorrrowButton.Name = "BorrrowButton";
        this.BorrrowButton.UseVisualStyleBackColor = false;
        this.BorrrowButton.Click += new System.EventHandler(this.Ok_Click);
        // 
        // bottomPnl
        // 
        this.bottomPnl.BackColor = System.Drawing.Color.WhiteSmoke;
        this.bottomPnl.Controls.Add(this.PictureBox4);
        this.bottomPnl.Controls.Add(this.PictureBox5);
        this.bottomPnl.Controls.Add(this.RadioButton_français);
        this.bottomPnl.Controls.Add(this.HelpBtn);
        this.bottomPnl.Controls.Add(this.RadioButton_anglais);
        resources.ApplyResources(this.bottomPnl, "bottomPnl");
        this.bottomPnl.Name = "bottomPnl";
        // 
        // PictureBox4
        // 
        resources.ApplyResources(this.PictureBox4, "PictureBox4");
        this.PictureBox4.Name = "PictureBox4";
        this.PictureBox4.TabStop = false;
        this.PictureBox4.Click += new System.EventHandler(this.PictureBox4_Click);
        // 
        // PictureBox5
        // 
        resources.ApplyResources(this.PictureBox5, "PictureBox5");
        this.PictureBox5.Name = "PictureBox5";
        this.PictureBox5.TabStop = false;
        this.PictureBox5.Click += new System.EventHandler(this.PictureBox5_Click);
        // 
        // HelpBtn
        // 
        resources.ApplyResources(this.HelpBtn, "HelpBtn");
        this.HelpBtn.BackColor = System.Drawing.Color.White;
        this.HelpBtn.FlatAppearance.BorderColor = System.Drawing.Color.Silver;
        this.HelpBtn.Name = "HelpBtn";
        this.HelpBtn.UseVisualStyleBackColor = false;
        this.HelpBtn.Click += new System.EventHandler(this.HelpBtn_Click);
        // 
        // CenterPnl
        // 
        resources.ApplyResources(this.CenterPnl, "CenterPnl");
        this.CenterPnl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.CenterPnl.ForeColor = System.Drawing.Color.Silver;
        this.CenterPnl.Name = "CenterPnl";
        // 
        // askLicence
        // 
        resources.ApplyResources(this, "$this");
        this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
        this.BackColor = System.Drawing.Color.White;
        this.Controls.Add(this.panel1);
        this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow;
        this.Name = "askLicence";
        this.ShowInTaskbar = false;
        this.WindowState = System.Windows.Forms.FormWindowState.Maximized;
        this.OldLicencesPanel.ResumeLayout(false);
        this.OldLicencesPanel.PerformLayout();
        this.UserLicencesPanel.ResumeLayout(false);
        this.UserLicencesPanel.PerformLayout();
        this.ConfigPnl.ResumeLayout(false);
        this.ConfigPnl.PerformLayout();
        this.BorrowPanel.ResumeLayout(false);
        this.BorrowPanel.PerformLayout();
        this.panel1.ResumeLayout(false);
        this.panel1.PerformLayout();
        this.LicencePnl.ResumeLayout(false);
        this.LicencePnl.PerformLayout();
        this.TitlePnl.ResumeLayout(false);
        this.TitlePnl.PerformLayout();
        this.bottomPnl.ResumeLayout(false);
        this.bottomPnl.PerformLayout();
        ((System.ComponentModel.ISupportInitialize)(this.PictureBox4)).EndInit();
        ((System.ComponentModel.ISupportInitialize)(this.PictureBox5)).EndInit();
        this.ResumeLayout(false);
        this.PerformLayout();
    }

    #endregion
    private System.Windows.Forms.Button EndpointBtn;
    private System.Windows.Forms.Button serveurCheckBTN;
    private System.Windows.Forms.Label label1;
    internal System.Windows.Forms.PictureBox PictureBox4;
    internal System.Windows.Forms.PictureBox PictureBox5;
    internal System.Windows.Forms.RadioButton RadioButton_français;
    internal System.Windows.Forms.RadioButton RadioButton_anglais;
    private System.Windows.Forms.Button HelpBtn;
    private System.Windows.Forms.Panel OldLicencesPanel;
    private System.Windows.Forms.TextBox website;
    private System.Windows.Forms.Button obtenirConfirmationBtn;
    private System.Windows.Forms.Label label10;
    private System.Windows.Forms.Label label8;
    private System.Windows.Forms.TextBox webConfirmationTxb;
    public System.Windows.Forms.Panel panel1;
    private System.Windows.Forms.Button BorrrowButton;
    private System.Windows.Forms.Label jours;
    private System.Windows.Forms.Label label2;
    private System.Windows.Forms.TextBox nbDayBorrowTxb;
    private System.Windows.Forms.Button ButtonOK2;
    private System.Windows.Forms.Panel UserLicencesPanel;
    private System.Windows.Forms.TextBox UserNameTxtBox;
    private System.Windows.Forms.TextBox CodeTxtBox;
    private System.Windows.Forms.Label label4;
    private System.Windows.Forms.Label label3;
    private System.Windows.Forms.Button ValidateBtn;
    private System.Windows.Forms.Panel LicencePnl;
    private System.Windows.Forms.RadioButton LicenceUserRdBtn;
    private System.Windows.Forms.RadioButton OldLicencesRdBtn;
    private System.Windows.Forms.RadioButton FlottantesRdBtn;
    private System.Windows.Forms.Label label5;
    private System.Windows.Forms.Label label6;
    private System.Windows.Forms.TextBox userLicenceNbDayBorrowTxtBox;
    private System.Windows.Forms.Button UserLicenceReservationBtn;
    private System.Windows.Forms.Button MDPForgottenBtn;
    private System.Windows.Forms.Panel BorrowPanel;
    private System.Windows.Forms.Label ErrorSaveAuthsLbl;
    private System.Windows.Forms.CheckBox ConfigChbx;
    private System.Windows.Forms.Panel ConfigPnl;
    private System.Windows.Forms.Label SrvLicenceLbl;
    private System.Windows.Forms.TextBox ServeurTxt;
    private System.Windows.Forms.Label SrvProxyLbl;
    private System.Windows.Forms.TextBox ProxyTxtBox;
    private System.Windows.Forms.Panel bottomPnl;
    private System.Windows.Forms.Label label7;
    private System.Windows.Forms.Panel TitlePnl;
    private System.Windows.Forms.Label Title2Lbl;
    private System.Windows.Forms.Panel CenterPnl;
}
