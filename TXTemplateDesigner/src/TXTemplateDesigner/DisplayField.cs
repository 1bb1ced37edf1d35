/*
 * Holds a single name string through a read/write Name property with no validation.
 */
using System;

namespace TXTemplateDesigner
{
    class DisplayField
    {
        private String m_name;

        public DisplayField() {
        }

        public String Name
        {
            get { return this.m_name; }
            set { this.m_name = value; }
        }
    }
}
