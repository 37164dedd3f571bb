/// <summary>
/// Creates a TimeComponent and writes its GetTime(true) result to the console.
/// </summary>
internal class MainApp
{
   public static void Main()
   {
      TimeComponentNS.TimeComponent obj = new TimeComponentNS.TimeComponent();         
      System.Console.Write( obj.GetTime(true) );
   }      
}
