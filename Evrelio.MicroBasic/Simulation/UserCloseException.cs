/*
 * Declares an exception type that adds nothing to Exception's defaults.
 */
using System;

namespace Evrelio.MicroBasic.Simulation {
  public class UserCloseException : Exception {
    public UserCloseException() : base() { }
  }
}
