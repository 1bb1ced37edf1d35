/*
 * Command whose Invoke and Reverse methods both do nothing.
 */
namespace TXTemplateDesigner.Commands
{
    class ToggleViewGettingStarted : Command
    {
        public ToggleViewGettingStarted() : base() { }

        public override void Invoke()
        {
        }

        public override void Reverse() { }
    }
}
