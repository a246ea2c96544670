/*
 * Tracks declared program variables: CompilerVariableSet keeps them by name, ignoring case, and
 * CompilerVariable records each one's name, type, length, array flag and address. The Add
 * overloads fill defaults down the chain, Integer type and then length 1, and end in
 * Add(CompilerVariable), which keeps the first variable registered under a name.
 */
using System.Collections.Generic;

namespace Evrelio.MicroBasic.Compiler.Common
{

	public enum CompilerVariableType
	{
		Integer,
		Boolean		
	}

	public enum CompilerVariableUsage
	{
		Declaration,
		SetValue,
		GetValue
	}
	
	
	public class CompilerVariableSet
	{
		Dictionary<string, CompilerVariable> _variables;
		public Dictionary<string, CompilerVariable> Variables {
			get { 
				if (_variables == null)
					_variables = new Dictionary<string, CompilerVariable>(System.StringComparer.CurrentCultureIgnoreCase);
				return _variables; 
			}
			set { _variables = value; }
		}
		
		public bool Contains(string name)
		{
			return Variables.ContainsKey(name);
		}
		
		public CompilerVariable GetVariable(string name)
		{
			if (!Variables.ContainsKey(name))
				return null;
			return Variables[name];
		}
		
		/// <summary>
		/// A later variable with the same name, even in a different case, is ignored rather than
		/// replacing the entry or throwing, so the first declaration's type and length stay.
		/// </summary>
		public void Add(CompilerVariable variable)
		{
			if (!Variables.ContainsKey(variable.Name))
				Variables[variable.Name] = variable;
		}
		
		public void Add(string name)
		{
			Add(name, CompilerVariableType.Integer);
		}
		
		public void Add(string name, CompilerVariableType type)
		{
			Add(name, type, 1);
		}
		
		public void Add(string name, CompilerVariableType type, int length)
		{
			Add(new CompilerVariable(name, type, length));
		}
	}
	
	
	
	public class CompilerVariable
	{
		string _name;
		
		public string Name {
			get { return _name; }
			set { _name = value; }
		}
		
		int _length;
		
		public int Length {
			get { return _length; }
			set { _length = value; }
		}
		
		CompilerVariableType _type;
		
		public CompilerVariableType Type {
			get { return _type; }
			set { _type = value; }
		}
		
		bool _isArray;
		
		public bool IsArray {
			get { return _isArray; }
			set { _isArray = value; }
		}
		
		
		public int Address { get; set; }
		
		public CompilerVariable() : this(string.Empty)
		{
			
		}
		
		public CompilerVariable(string name) : this(name, CompilerVariableType.Integer)
		{
			
		}
		
		public CompilerVariable(string name, CompilerVariableType type) : this(name, type, 1)
		{
			
		}
		
		/// <summary>
		/// IsArray is not set here and stays false, and Address starts at 0 until a caller assigns
		/// one.
		/// </summary>
		public CompilerVariable(string name, CompilerVariableType type, int length)
		{
			_name = name;
			_type = type;
			_length = length;
			Address = 0;

		}
		
	}
}
