/*
 * Event arguments with an optional typed Data payload and an IsSucceeded flag. The flag starts
 * false, so the raiser sees failure unless a handler sets it.
 */
using System;

namespace PrilaTro.TreeDesigner
{
	public class RequestEventArgs<T> : EventArgs
	{
		public T Data { get; set; }
		public bool IsSucceeded { get; set; }

		public RequestEventArgs(T data)
		{
			Data = data;
			IsSucceeded = false;
		}
	}

	public class RequestEventArgs : EventArgs
	{
		public bool IsSucceeded { get; set; }

		public RequestEventArgs()
		{
			IsSucceeded = false;
		}
	}
}
