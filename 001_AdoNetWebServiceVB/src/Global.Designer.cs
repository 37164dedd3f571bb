namespace AdoNetWebServiceVB
{
public partial class Global
{
    private System.ComponentModel.IContainer components = null;

    private void InitializeComponent()
    {
        this.components = new System.ComponentModel.Container();
    }
}
}
