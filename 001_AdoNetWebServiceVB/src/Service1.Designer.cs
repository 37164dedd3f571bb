namespace AdoNetWebServiceVB
{
public partial class Service1
{
    //Required by the Web Services Designer
    private System.ComponentModel.IContainer components = null;

    private void InitializeComponent()
    {
    }
}
}
