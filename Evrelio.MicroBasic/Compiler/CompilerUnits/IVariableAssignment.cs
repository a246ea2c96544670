/*
 * Exposes the variable compiler unit that an implementing unit assigns to.
 */
namespace Evrelio.MicroBasic.Compiler.CompilerUnits
{
	public interface IVariableAssignment
	{
		VariableCompilerUnit Variable { get; }
	}
}
