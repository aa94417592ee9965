/*
 * Shows a window with two buttons wired to click handlers and runs it as the main form.
 */
using System;
using System.Windows.Forms;

namespace MyClientProject {
public partial class ClientForm : System.Windows.Forms.Form
{
    public ClientForm()
    {
        InitializeComponent();
    }
    
    void InitializeComponent()
    {
        this.m_Method2Button = new System.Windows.Forms.Button();
        this.m_Method1Button = new System.Windows.Forms.Button();
        this.SuspendLayout();
        // 
        // m_Method2Button
        // 
        this.m_Method2Button.Location = new System.Drawing.Point(96, 88);
        this.m_Method2Button.Name = "m_Method2Button";
        this.m_Method2Button.Size = new System.Drawing.Size(104, 24);
        this.m_Method2Button.TabIndex = 1;
        this.m_Method2Button.Text = "Call Method 2";
        this.m_Method2Button.Click += new System.EventHandler(this.OnMethod2Click);
        // 
        // m_Method1Button
        // 
        this.m_Method1Button.Location = new System.Drawing.Point(96, 32);
        this.m_Method1Button.Name = "m_Method1Button";
        this.m_Method1Button.Size = new System.Drawing.Size(104, 23);
        this.m_Method1Button.TabIndex = 0;
        this.m_Method1Button.Text = "Call Method 1";
        this.m_Method1Button.Click += new System.EventHandler(this.OnMethod1Click);
        // 
        // ClientForm
        // 
        this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
        this.ClientSize = new System.Drawing.Size(292, 157);
        this.Controls.AddRange(new System.Windows.Forms.Control[] {
                                                                      this.m_Method2Button,
                                                                      this.m_Method1Button});
        this.Name = "ClientForm";
        this.Text = "Client Form";
        this.ResumeLayout(false);
    }
    static public void Main(string[] args)
    {
        // Run blocks until this form closes.
        System.Windows.Forms.Application.Run(new ClientForm());
    }
}}
