namespace StartRemoteControl
{
    internal static class Program
    {
        private static void Main(string[] args)
        {
            StartRemoteControl.Main.Run(args);
        }
    }
}
