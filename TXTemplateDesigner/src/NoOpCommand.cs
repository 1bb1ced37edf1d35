/// <summary>
/// Represents a command that does nothing.
/// </summary>
internal class NoOpCommand : ReversibleCommand
{
    /// <summary>
    /// Leaves the document untouched when invoked.
    /// </summary>
    internal override void Invoke()
    {
    }
}
