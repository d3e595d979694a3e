// The parts of Visual Basic's My namespace that the forms call, written out in C#.
using Microsoft.VisualBasic.ApplicationServices;
using Microsoft.VisualBasic.Devices;

namespace ProLoad.My
{
    internal static class MyProject
    {
        internal static Computer Computer { get; } = new Computer();

        internal static ApplicationBase Application { get; } = new ApplicationBase();

        internal static MyForms Forms { get; } = new MyForms();

        internal sealed class MyForms
        {
            private subform2 m_subform2;

            private subform3 m_subform3;

            // The default instance of each form; a new one once the old was closed.
            public subform2 subform2
            {
                get
                {
                    if (m_subform2 == null || m_subform2.IsDisposed)
                    {
                        m_subform2 = new subform2();
                    }
                    return m_subform2;
                }
            }

            public subform3 subform3
            {
                get
                {
                    if (m_subform3 == null || m_subform3.IsDisposed)
                    {
                        m_subform3 = new subform3();
                    }
                    return m_subform3;
                }
            }
        }
    }
}
