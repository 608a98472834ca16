namespace Person.My
{
    /// <summary>
    /// The My.MyProject root the Visual Basic compiler generates; modPrincipal reads
    /// My.MyProject.Application (command line and program folder).
    /// </summary>
    internal static class MyProject
    {
        internal static MyApplication Application { get; } = new MyApplication();
    }
}
