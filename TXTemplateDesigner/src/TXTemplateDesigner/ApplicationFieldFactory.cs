using System.Collections.Generic;

namespace TXTemplateDesigner
{
    namespace MailMerge
    {
        /// <summary>
        /// Makes the wrapper of a TX application field: the same wrapper for the same field, so
        /// that lists and panels find it again. Create(null) makes a new MERGEFIELD first.
        /// </summary>
        public class ApplicationFieldFactory
        {
            private static ApplicationFieldFactory _instance;
            private Dictionary<TXTextControl.ApplicationField, ApplicationField> _wrappers = new Dictionary<TXTextControl.ApplicationField, ApplicationField>();

            public static ApplicationFieldFactory Instance
            {
                get
                {
                    if (_instance == null)
                        _instance = new ApplicationFieldFactory();
                    return _instance;
                }
            }

            public ApplicationField Create(TXTextControl.ApplicationField txField)
            {
                if (txField == null)
                    txField = new TXTextControl.ApplicationField(TXTextControl.ApplicationFieldFormat.MSWord, MergeField.TypeName, "«empty_field»", new string[] { "empty_field" });
                ApplicationField field;
                if (!_wrappers.TryGetValue(txField, out field))
                {
                    field = new MergeField(txField);
                    _wrappers.Add(txField, field);
                }
                return field;
            }
        }
    }
}
