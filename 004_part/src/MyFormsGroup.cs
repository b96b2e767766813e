using System;
using System.Collections;
using System.Diagnostics;

internal sealed partial class MyModuleHolders
{
    internal sealed partial class MyFormsGroup
    {
        // The form is made once and made again only after it has been disposed; a form whose
        // constructor asks for itself again would otherwise recurse without end.
        [DebuggerHidden]
        public ReloaderForm GetReloaderForm()
        {
            if (FormInstance == null || FormInstance.IsDisposed)
            {
                if (formBeingCreated == null)
                {
                    formBeingCreated = new Hashtable();
                }
                else if (formBeingCreated.ContainsKey(typeof(ReloaderForm)))
                {
                    throw new InvalidOperationException("ReloaderForm is already being created.");
                }
                formBeingCreated.Add(typeof(ReloaderForm), null);
                try
                {
                    FormInstance = new ReloaderForm();
                }
                finally
                {
                    formBeingCreated.Remove(typeof(ReloaderForm));
                }
            }
            return FormInstance;
        }
    }
}
