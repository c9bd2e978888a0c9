/*
 * Lazily builds and then reuses one shared application, computer and forms object: each property
 * creates its object on the first read and returns that same object afterwards.
 */
namespace Product_Updater.My
{
    /// <summary>
    ///    Holds the one application, computer and default form instances of the program.
    /// </summary>
    [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
    internal static class MyProject
    {
        private static MyApplication _application;
        private static MyComputer _computer;
        private static MyForms _forms;

        internal static MyApplication Application
        {
            get { return _application ?? (_application = new MyApplication()); }
        }

        internal static MyComputer Computer
        {
            get { return _computer ?? (_computer = new MyComputer()); }
        }

        internal static MyForms Forms
        {
            get { return _forms ?? (_forms = new MyForms()); }
        }

        internal sealed class MyForms
        {
            private frmMain _frmMain;

            public frmMain frmMain
            {
                get
                {
                    // A disposed form cannot be shown again, so once the window has been closed
                    // and disposed, the next read builds a fresh frmMain instead of returning the
                    // dead one.
                    if (_frmMain == null || _frmMain.IsDisposed)
                        _frmMain = new frmMain();
                    return _frmMain;
                }
            }
        }
    }
}
