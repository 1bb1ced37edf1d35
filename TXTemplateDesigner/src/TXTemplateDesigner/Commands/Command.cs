/*
 * Abstract base for any action that can be run and later undone.
 */
namespace TXTemplateDesigner.Commands
{
    public abstract class Command
    {
        public abstract void Invoke();

        public abstract void Reverse();
    }
}
