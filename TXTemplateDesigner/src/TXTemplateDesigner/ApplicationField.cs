/*
 * Wraps a TX Text Control application field, and for merge fields keeps its parameter array in
 * step with typed properties. getParameters parses the switch strings into fields when a
 * MergeField is built, and setParameters rebuilds the array from those fields and writes it and
 * the display text back to the TX field. Every MergeField property setter, like the base Name
 * setter, calls setParameters, so each edit reaches the document at once. Position asks the
 * designer's MailMerge where this field sits among all fields.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using System.Drawing.Design;
using System.ComponentModel.Design;
using System.ComponentModel;

namespace TXTemplateDesigner
{
    namespace MailMerge
    {

        public abstract class ApplicationField
        {

            public enum FieldPosition { First, Last, Amidst, Only }

            /// <summary>
            /// The wrapped document field; setParameters writes to it, so it must be set before any
            /// property is assigned.
            /// </summary>
            protected TXTextControl.ApplicationField _txAppField;
            /// <summary>
            /// The first element is the field name, and any further elements are switches such as
            /// "\m" or "\b text".
            /// </summary>
            protected string[] _parameters;
            protected string _fieldName;
            public abstract void ShowDialog();
            protected abstract void getParameters();
            protected abstract void setParameters();

            [Browsable(false)]
            public TXTextControl.ApplicationField TxApplicationField { get { return _txAppField; } }

            [Browsable(false)]
            public int ID { get { return _txAppField.ID; } }

            [Description("The name of the application field.")]
            [Category("Misc")]
            public string Name
            {
                // The getter strips quotes and the setter wraps names with spaces; setting First
                // Name stores "First Name" in quotes, while Name still returns First Name.
                get { return _fieldName.Replace("\"", ""); }
                set
                {
                    _fieldName = value;

                    // Name here returns the new value without quotes, so a value that is already
                    // quoted is not quoted twice.
                    if (_fieldName.Contains(" "))
                        _fieldName = "\"" + Name + "\"";

                    setParameters();
                }
            }

            // empty constructor for automatic instantiation
            public ApplicationField()
            { }

            // Constructor given TXTextControl's new'd application field (created when field is inserted)
            public ApplicationField(TXTextControl.ApplicationField appField)
            {
                _txAppField = appField;
                _parameters = appField.Parameters;

                getParameters();
            }

            [Browsable(false)]
            public ApplicationField.FieldPosition Position
            {
                get
                {
                    // With one field, lastIndex is 0 and the result is Only whatever the index;
                    // with three fields, index 2 gives Last and index 1 gives Amidst.
                    int lastIndex = TemplateDesigner.Instance.MailMerge.FieldCount - 1;
                    int currentIndex = TemplateDesigner.Instance.MailMerge.IndexOf(this);

                    if (lastIndex == 0)
                        return FieldPosition.Only;
                    else if (currentIndex == 0)
                        return FieldPosition.First;
                    else if (currentIndex == lastIndex)
                        return FieldPosition.Last;
                    else
                        return FieldPosition.Amidst;
                }
            }
        }

        public class MergeField : ApplicationField
        {

            public const string TypeName = "MERGEFIELD";

            string _mergeFieldText;
            string _textBefore = string.Empty;
            string _textAfter = string.Empty;
            TextFormatOptions _textFormat = TextFormatOptions.None;

            /// <summary>
            /// Each flag mirrors one switch: \m for mapped, \v for vertical formatting and "\*
            /// MERGEFORMAT" for preserved formatting.
            /// </summary>
            bool _mapped = false;
            bool _verticalFormatting = false;
            bool _preserveFormatting = false;

            public enum TextFormatOptions { Uppercase, Lowercase, FirstCapital, TitleCase, None }

            // Constructor
            public MergeField(TXTextControl.ApplicationField appField)
            {
                _txAppField = appField;
                _parameters = appField.Parameters;
                // getParameters replaces this type name with the first parameter.
                _fieldName = appField.TypeName;
                _mergeFieldText = appField.Text;

                getParameters();

            }


            public override void ShowDialog()
            {
                // Only a Yes result marks the template changed and refreshes the field panels.
                using (MergeFieldDialog frm = new MergeFieldDialog(this))
                if (frm.ShowDialog() == DialogResult.Yes)
                {
                    TemplateDesigner.Instance.TemplateEditor.HasChanged = true;
                    new Commands.UpdateFieldPanels().Invoke();
                }
            }


            /// <summary>
            /// Switches are written in a fixed order: name, \m, \v, \f, \b, case format,
            /// MERGEFORMAT. Empty before and after texts are left out, so TextAfter ", " alone
            /// gives {name, "\f , "}.
            /// </summary>
            protected override void setParameters()
            {
                List<string> param = new List<string>();

                param.Add(_fieldName);

                if (this._mapped)
                    param.Add("\\m");

                if (this._verticalFormatting)
                    param.Add("\\v");

                if (this._textAfter != string.Empty)
                    param.Add("\\f " + this._textAfter);

                if (this._textBefore != string.Empty)
                    param.Add("\\b " + this._textBefore);

                // None writes no case switch; each other option maps to one "\* word" entry.
                if (this._textFormat != TextFormatOptions.None)
                {
                    switch (this._textFormat)
                    {
                        case TextFormatOptions.Uppercase:
                            param.Add("\\* Upper");
                            break;

                        case TextFormatOptions.Lowercase:
                            param.Add("\\* Lower");
                            break;

                        case TextFormatOptions.FirstCapital:
                            param.Add("\\* FirstCap");
                            break;

                        case TextFormatOptions.TitleCase:
                            param.Add("\\* Caps");
                            break;
                    }
                }

                if (this._preserveFormatting)
                    param.Add("\\* MERGEFORMAT");

                _parameters = param.ToArray();

                // The display text is written together with the parameters, so a name change also
                // reapplies the current text.
                _txAppField.Parameters = _parameters;
                _txAppField.Text = _mergeFieldText;
            }

            protected override void getParameters()
            {

                // A field with no parameters gets the name "empty_field" so that _parameters[0]
                // exists.
                if (_parameters == null && _txAppField.Parameters == null)
                {
                    _parameters = new string[] { "empty_field" };
                    _txAppField.Parameters = _parameters;
                }

                _fieldName = _parameters[0];

                // Every element is scanned, including the name. \m and \v are tested
                // independently, while \b, \f and \* exclude one another in that order.
                // Substring(3) drops the three-character switch prefix, so "\b Dear " yields "Dear
                // ".
                foreach (string param in _parameters)
                {

                    // checks if it's a mapped field
                    if (param.Contains(@"\m"))
                        this._mapped = true;

                    // checks for vertical formatting
                    if (param.Contains(@"\v"))
                        this._verticalFormatting = true;

                    // check if there's text before the field
                    if (param.Contains(@"\b"))
                        this._textBefore = param.Substring(3, param.Length - 3);

                    // check if there's text after the field
                    else if (param.Contains(@"\f"))
                        this._textAfter = param.Substring(3, param.Length - 3);

                    // check for field formatting
                    else if (param.Contains(@"\*"))
                    {
                        // "\* Caps" yields TitleCase; an unknown word leaves the format unchanged.
                        switch (param.Substring(3, param.Length - 3))
                        {
                            case "Upper":
                                _textFormat = TextFormatOptions.Uppercase;
                                break;

                            case "Lower":
                                _textFormat = TextFormatOptions.Lowercase;
                                break;

                            case "FirstCap":
                                _textFormat = TextFormatOptions.FirstCapital;
                                break;

                            case "Caps":
                                _textFormat = TextFormatOptions.TitleCase;
                                break;

                            case "MERGEFORMAT":
                                _preserveFormatting = true;
                                break;
                        }
                    }
                }
            }

            [Description("The displayed text of the merge field.")]
            [Category("Misc")]
            public string Text
            {
                get { return _mergeFieldText; }
                set
                {
                    _mergeFieldText = value;
                    setParameters();
                }
            }

            [Description("The format of the text.")]
            [Category("Appearance")]
            public TextFormatOptions TextFormat
            {
                get { return _textFormat; }
                set
                {
                    _textFormat = value;
                    setParameters();
                }
            }

            [Description("The text that is displayed before the text.")]
            [Category("Appearance")]
            public string TextBefore
            {
                get { return _textBefore; }
                set
                {
                    _textBefore = value;
                    setParameters();
                }
            }

            [Description("The text that is displayed after the text.")]
            [Category("Appearance")]
            public string TextAfter
            {
                get { return _textAfter; }
                set
                {
                    _textAfter = value;
                    setParameters();
                }
            }

            [Description("Specifies whether the field is a mapped field.")]
            [Category("Misc")]
            public bool Mapped
            {
                get { return _mapped; }
                set
                {
                    _mapped = value;
                    setParameters();
                }
            }

            [Browsable(false)]
            public bool VerticalFormatting
            {
                get { return _verticalFormatting; }
                set
                {
                    _verticalFormatting = value;
                    setParameters();
                }
            }

            [Description("Specifies whether the field's formatting should be preserved.")]
            [Category("Appearance")]
            public bool PreserveFormatting
            {
                get { return _preserveFormatting; }
                set
                {
                    _preserveFormatting = value;
                    setParameters();
                }
            }
        }
    }

}
