/*
 * Names a loop and gives its continue and exit label names as strings.
 */
namespace Evrelio.MicroBasic.Compiler.CompilerUnits
{
	public interface ILoop
	{
		string LoopName { get; }
		
		string ContinueLabel { get; }
		
		string ExitLabel { get; }
	}
}
