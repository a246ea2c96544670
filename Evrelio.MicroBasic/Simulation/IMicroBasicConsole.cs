/*
 * Output surface tied to a simulator: format-string writes at plain, note, command, error and
 * warning levels, clearing, and a prompt returning an integer, with a default value.
 */
namespace Evrelio.MicroBasic.Simulation
{
    public interface IMicroBasicConsole
    {
        StandardMicroBasicSimulator Simulator { get; set; }
        void Write(string format, params object[] args);
        void WriteNote(string format, params object[] args);
        void WriteCommand(string format, params object[] args);
        void WriteError(string format, params object[] args);
        void WriteWarning(string format, params object[] args);
        void Clear();
        int GetUserValue(string caption, int defaultValue);
    }
}
