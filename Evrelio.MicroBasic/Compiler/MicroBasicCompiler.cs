/*
 * Strips the leading lines that are blank or start with an apostrophe, then parses the rest with
 * Irony's Parser and MicroBasicGrammar and stores the parse tree and its error and warning
 * messages in the CompilerContext. If the root AST node is a CompilerUnit, it is initialized and
 * then asked to create tokens, and the context then generates code. The parser only saw the text
 * after the stripped lines, so each error in the context has its position and line moved forward
 * by the stripped character and line counts to point into the original source.
 */
using System;
using System.Text;
using Irony;
using Irony.Parsing;
using Evrelio.MicroBasic.Compiler.Common;
using Evrelio.MicroBasic.Compiler.CompilerUnits;
using Evrelio.MicroBasic.Simulation;

namespace Evrelio.MicroBasic.Compiler {
  public class MicroBasicCompiler {
    public void Compile(CompilerContext context, string source) {

      // Count the stripped lines and their characters; both are added back onto error locations at
      // the end.
      int blockOffset = 0;
      int sourceOffset = 0;

      // StringSplitOptions.None keeps empty lines, so each array index matches a source line
      // number.
      var sourceLines = source.Split(new string[] { Environment.NewLine }, StringSplitOptions.None);
      for (blockOffset = 0; blockOffset < sourceLines.Length; blockOffset++) {
        var line = sourceLines[blockOffset].Trim();
        // Stops at the first line that is non-empty after trimming and does not start with an
        // apostrophe; if every line is stripped, blockOffset equals the line count and the rebuilt
        // source is empty.
        if (!string.IsNullOrEmpty(line) && !line.StartsWith("'")) {
          break;
        }
        // Adds each dropped line and its line break. For example, dropping "'a" and "" with CRLF
        // gives blockOffset 2 and sourceOffset 6.
        sourceOffset += sourceLines[blockOffset].Length + Environment.NewLine.Length;
      }
      // AppendLine ends every kept line, including the last, with Environment.NewLine.
      var sb = new StringBuilder();
      for (int i = blockOffset; i < sourceLines.Length; i++) {
        sb.AppendLine(sourceLines[i]);
      }
      source = sb.ToString();

      var parser = new Parser(new MicroBasicGrammar());
      ParseTree sourceTree;

      try {
        // After the rebuild this only adds a newline when no lines were kept.
        if (!source.EndsWith(Environment.NewLine)) source += Environment.NewLine;
        parser.Parse(source, "<source>");
      } catch(Exception ex) {
        // A thrown exception is shown in a message box and ends compilation before
        // context.ParseTree is set.
        System.Windows.Forms.MessageBox.Show(ex.Message, "Exception");
        return;
      }
      finally {
        sourceTree = parser.Context.CurrentParseTree;
      }

      context.ParseTree = sourceTree;

      if (sourceTree == null) return;

      // Only Error and Warning messages are copied, each with a zero-length span; messages at
      // other levels are dropped.
      foreach (var item in context.ParseTree.ParserMessages) {
        if (item.Level == ErrorLevel.Error) context.AddError(item.Message, new SourceSpan(item.Location, 0));
        else if (item.Level == ErrorLevel.Warning) context.AddWarning(item.Message, new SourceSpan(item.Location, 0));
      }

      if (sourceTree.Root == null) {
        foreach (var error in context.Errors) {
          error.Span = new SourceSpan(
                new SourceLocation(error.Span.Location.Position + sourceOffset,
                                   error.Span.Location.Line + blockOffset,
                                   error.Span.Location.Column), error.Span.Length);
        }
      }
      else {
        // When the root is not a CompilerUnit, both setup calls are skipped but GenerateCode still
        // runs.
        var rootNode = sourceTree.Root.AstNode as CompilerUnit;
        if(rootNode!=null) rootNode.InitializeUnit(context);
        if(rootNode!=null) rootNode.CreateTokens(context);

        context.GenerateCode();

        // Shifting after GenerateCode also moves the errors that code generation added.
        foreach (var error in context.Errors) {
          error.Span = new SourceSpan(
                new SourceLocation(error.Span.Location.Position + sourceOffset,
                                   error.Span.Location.Line + blockOffset,
                                   error.Span.Location.Column), error.Span.Length);
        }
      }
    }
  }
}
