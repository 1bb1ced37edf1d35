namespace PageSetup
{
    namespace Units
    {
        /// <summary>
        /// The PageSetup unit; TPageSetup runs its class constructor before the unit is used.
        /// </summary>
        public class PageSetup
        {
        }
    }
}
