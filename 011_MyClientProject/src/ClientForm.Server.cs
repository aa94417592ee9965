/*
 * Part of ClientForm that gives the form one MyServer, reached through IMyInterface, and calls its
 * Method1 or Method2 from the matching button's click handler.
 */
using System;
using System.Windows.Forms;
using MyServerProject;

namespace MyClientProject {
public partial class ClientForm
{
    private System.Windows.Forms.Button m_Method1Button;
    private System.Windows.Forms.Button m_Method2Button;
    private IMyInterface m_Server = new MyServer();

    void OnMethod1Click(object sender, EventArgs e)
    {
        m_Server.Method1();
    }

    void OnMethod2Click(object sender, EventArgs e)
    {
        m_Server.Method2();
    }
}}
