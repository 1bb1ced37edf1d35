/*
 * Runs a stored sequence of commands in order and undoes them in the opposite order. Only the
 * macro itself is recorded in CommandHistory, not its steps. SelectMergeBlock is a preset sequence
 * of this kind.
 */
using System.Collections.Generic;
using System.Linq;

namespace TXTemplateDesigner.Commands
{
    class Macro : Command
    {
        private List<Command> _lstCommands;
        public Macro() {
            }

        public Macro(params Command[] sequence) {
            // The array is copied into a new list, so later changes to the caller's array do not
            // change the sequence.
            _lstCommands = new List<Command>(sequence);
            }

        public override void Invoke() {
            foreach (Command command in _lstCommands) {
                command.Invoke();
                }
            // Recording happens after all steps; if any step throws, the macro is not recorded.
            CommandHistory.Instance.Record(this);
        }
        public override void Reverse() {
            // The steps are copied before reversing, so the stored order is kept; for steps A, B,
            // C, Reverse runs C, B, A.
            Command[] sarray = _lstCommands.ToArray();
            System.Array.Reverse(sarray);
            foreach (Command command in sarray) {
                command.Reverse();
                }
        }
    }

    class SelectMergeBlock : Macro
    {
        public SelectMergeBlock()
            : base(new Command[] { new SelectBlock(), new EnterBlock(), new ShowMiniEditor(), new FocusMiniEditor() }) {

            }
    }
}
