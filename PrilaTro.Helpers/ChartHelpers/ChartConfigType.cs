/*
 * Lists three chart configuration kinds: Controller, Plot and Run.
 */
namespace PrilaTro.ChartHelpers
{
    public enum ChartConfigType
    {
        Controller,
        Plot,
        Run
    }
}
