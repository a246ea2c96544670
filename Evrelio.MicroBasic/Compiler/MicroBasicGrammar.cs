/*
 * Defines the MicroBasic language for the Irony parser and turns its parse trees into
 * compiler-unit nodes. The constructor first creates the terminals and non-terminals, then gives
 * each non-terminal its rule, marks which nodes and tokens the tree should keep, and sets the
 * root. A non-terminal's second constructor argument names the compiler-unit type built for it;
 * those without one only shape the tree. After a successful parse, the BuildAst override walks the
 * tree children-first and creates a unit only for terms that have a node type.
 */
using System;

using Irony.Parsing;

namespace Evrelio.MicroBasic.Compiler
{
    //Attatch language to the parser
    [Language("MicroBasic", "1.0", "Evrelio MicroBasic")]
    public class MicroBasicGrammar : Grammar
    {

        /// <summary>
        /// Passing false makes keyword matching case-insensitive, so "If", "IF" and "if" are the
        /// same key term.
        /// </summary>
        public MicroBasicGrammar()
            : base(false /*false = disable case sensitivity*/)
        {
            GrammarComments = "Evrelio MicroBasic Compiler.";

            #region 1.Terminals
            // A comment runs from an apostrophe to any of the three line-break forms. Non-grammar
            // terminals are skipped by the parser between tokens.
            var comment = new CommentTerminal("Comment", "'", "\r\n", "\r", "\n");
            NonGrammarTerminals.Add(comment); //define comment terminal

            // Only integers are accepted. The prefixes allow forms such as 0x1F (31) and 0b101 (5)
            // beside plain decimals.
            var number = new NumberLiteral("Number", NumberOptions.IntOnly); //define numeric constant terminal
            number.AddPrefix("0x", NumberOptions.Hex); //hex number
            number.AddPrefix("0b", NumberOptions.Binary); //binary number
            number.AstConfig.NodeType = typeof(CompilerUnits.NumberCompilerUnit);

            // The string uses C# literal rules, including backslash escapes.
            var stringLiteral = TerminalFactory.CreateCSharpString("StringLitral");
            stringLiteral.AstConfig.NodeType = typeof(CompilerUnits.StringCompilerUnit);

            IdentifierTerminal identifier = new IdentifierTerminal("Identifier");
            #endregion

            #region 2.Non-Terminals
            //A non-terminal is a grammar element for which the grammar spells out production rules (as opposed to terminals, which are defined by regular expressions).
            var lineTerminator = new NonTerminal("LineTerminator", NewLine | Eof);
            // Program is the root, and with the transient wrappers below its children are the
            // directive list and the AnonymousScript node.
            var program = new NonTerminal("Program", typeof(CompilerUnits.CompilerUnit));
            var directivesOpt = new NonTerminal("DirectivesOpt");
            var programBody = new NonTerminal("ProgramBody");
            var directives = new NonTerminal("Directives", typeof(CompilerUnits.CompilerUnit));
            var directive = new NonTerminal("Directive", typeof(CompilerUnits.DirectiveCompilerUnit));

            var script = new NonTerminal("Script");

            var anonymousScript = new NonTerminal("AnonymousScript", typeof(CompilerUnits.ScriptCompilerUnit));
            var scriptBody = new NonTerminal("ScriptBody");

            #region Script Statement Body
            var variable = new NonTerminal("Variable", typeof(CompilerUnits.VariableCompilerUnit));
            var variableIndex = new NonTerminal("VariableIndex");

            var functionCall = new NonTerminal("FunctionCall", typeof(CompilerUnits.FunctionCompilerUnit));

            var subCall = new NonTerminal("SubCall", typeof(CompilerUnits.SubCompilerUnit));

            var paramList = new NonTerminal("ParamList", typeof(CompilerUnits.CompilerUnit));


            var print = new NonTerminal("Print", typeof(CompilerUnits.PrintCompilerUnit));
            var printExpr = new NonTerminal("PrintExpr");
            var printBoolExpr = new NonTerminal("PrintBoolExpr", typeof(CompilerUnits.ToBoolCompilerUnit));
            var printParams = new NonTerminal("PrintParams", typeof(CompilerUnits.CompilerUnit));

            #endregion

            #region Statement and its child statements
            var statements = new NonTerminal("Statements", typeof(CompilerUnits.StatementCompilerUnit));
            var statement = new NonTerminal("Statement");
            var nonBlockStatement = new NonTerminal("NonBlockStatement");

            #endregion

            #region Statement types

            //Assignment
            var assignment = new NonTerminal("Assignment", typeof(CompilerUnits.AssignmentCompilerUnit));
            // The second argument is the display name used when this term appears in syntax error
            // messages.
            var assignmentOperator = new NonTerminal("AssignmentOperator", "assignment operator");

            var expression = new NonTerminal("Expression");

            var term = new NonTerminal("Term");
            var logicalConstant = new NonTerminal("LogicalConstant", typeof(CompilerUnits.LogicalConstantCompilerUnit));
            var parantheseExpression = new NonTerminal("ParantheseExpression");
            var incDec = new NonTerminal("Inc/Dec", typeof(CompilerUnits.IncCompilerUnit));
            // This shares the display name "Inc/Dec" with incDec, but it is a separate term for
            // the postfix form.
            var incDecPost = new NonTerminal("Inc/Dec", typeof(CompilerUnits.IncCompilerUnit));
            var incDecOperator = new NonTerminal("Inc/DecOperator");
            var incCall = new NonTerminal("Inc/Dec Call", typeof(CompilerUnits.IncCallCompilerUnit));
            var incDecCallPost = new NonTerminal("Inc/Dec Call", typeof(CompilerUnits.IncCallCompilerUnit));

            /*
             THIS PART OF GRAMMAR WAS MODIFIED TO IMPLEMENT THE OPERATION ORDER
             */
            var andExpr = new NonTerminal("AndExpr");
            var notExpr = new NonTerminal("NotExpr");
            var compareExpr = new NonTerminal("CompareExpr");
            var compareOp = new NonTerminal("CompareOp");
            var shiftExpr = new NonTerminal("ShiftExpr");
            var addExpr = new NonTerminal("AddExpr");
            var modExpr = new NonTerminal("ModulusExpr");
            var multExpr = new NonTerminal("MultExpr");
            var negateExpr = new NonTerminal("NegateExpr");

            var orOperation = new NonTerminal("OrOperation", typeof(CompilerUnits.BinaryCompilerUnit));
            var andOperation = new NonTerminal("AndOperation", typeof(CompilerUnits.BinaryCompilerUnit));
            var notOperation = new NonTerminal("NotOperation", typeof(CompilerUnits.UnaryCompilerUnit));
            var compareOperation = new NonTerminal("CompareOperation", typeof(CompilerUnits.BinaryCompilerUnit));
            var shiftOpration = new NonTerminal("ShiftOperation", typeof(CompilerUnits.BinaryCompilerUnit));
            var addOperation = new NonTerminal("AddOperation", typeof(CompilerUnits.BinaryCompilerUnit));
            var modOperation = new NonTerminal("ModulusOperation", typeof(CompilerUnits.BinaryCompilerUnit));
            var multOperation = new NonTerminal("MultOperation", typeof(CompilerUnits.BinaryCompilerUnit));
            var negateOperation = new NonTerminal("NegateOperation", typeof(CompilerUnits.UnaryCompilerUnit));

            //Declaration
            var declaration = new NonTerminal("Declaration", typeof(CompilerUnits.DeclareCompilerUnit));
            var dataType = new NonTerminal("DataType");

            //Exit/Continue
            var exitContinue = new NonTerminal("Exit/Continue", typeof(CompilerUnits.ExitContinueCompilerUnit));
            var exitContinueKey = new NonTerminal("Exit/Continue Key");
            var exitContinueOption = new NonTerminal("Exit/Continue Option");

            //GoTo
            var goTo = new NonTerminal("Goto", typeof(CompilerUnits.GotoCompilerUnit));
            var gotoOption = new NonTerminal("Goto Option");

            var label = new NonTerminal("Label", typeof(CompilerUnits.LabelCompilerUnit));

            //Special commands
            var returnCommand = new NonTerminal("Return", typeof(CompilerUnits.SingleCommandCompilerUnit));
            var terminateCommand = new NonTerminal("Terminate", typeof(CompilerUnits.SingleCommandCompilerUnit));

            //if
            var ifStatement = new NonTerminal("IF");
            var nonBlockIf = new NonTerminal("Non-BlockIf", typeof(CompilerUnits.NonBlockIfCompilerUnit));
            var nonBlockElseOpt = new NonTerminal("Non-BlockElseOpt");

            var blockIf = new NonTerminal("BlockIf", typeof(CompilerUnits.BlockIfCompilerUnit));
            var thenOption = new NonTerminal("ThenOp");

            var elseIf = new NonTerminal("ElseIf", typeof(CompilerUnits.ElseIfCompilerUnit));
            var elseBlock = new NonTerminal("Else", typeof(CompilerUnits.ElseCompilerUnit));

            //For loop
            var forLoop = new NonTerminal("ForLoop", "for loop", typeof(CompilerUnits.ForCompilerUnit));
            var newForLoop = new NonTerminal("NewFor", typeof(CompilerUnits.ForCompilerUnit));
            var forStep = new NonTerminal("Step");
            var evaluate = new NonTerminal("Evaluate");
            var forNextVariable = new NonTerminal("VariableOpt");
            var evalExpr = new NonTerminal("EvalExpr");

            //Conditional loop
            var condLoop = new NonTerminal("ConditionalLoop");
            var doTestLoop = new NonTerminal("DoTestLoop", typeof(CompilerUnits.ConditionalLoopCompilerUnit));
            var doLoopTest = new NonTerminal("DoLoopTest", typeof(CompilerUnits.ConditionalLoopCompilerUnit));
            var whileLoop = new NonTerminal("WhileLoop", typeof(CompilerUnits.ConditionalLoopCompilerUnit));
            var loopType = new NonTerminal("LoopType");

            #endregion

            #endregion

            #region 3.BNF rules

            #region 3.a.Program Structure
            // A program is optional directives followed by the script body.
            program.Rule = directivesOpt + programBody;

            directivesOpt.Rule = directives | Empty | comment;

            // This is zero or more directives separated by NewLine tokens. Because a directive may
            // be Empty, blank lines between directives parse.
            directives.Rule = MakeStarRule(directives, NewLine, directive);

            directive.Rule = ToTerm("Option") + ("Explicit")
                | ToTerm("#define") + identifier + expression
                | comment
                | Empty;

            // programBody, script and scriptBody each have one alternative. Marking them transient
            // at 181 removes them from the tree, so the units see the list nodes directly.
            programBody.Rule = script;

            script.Rule = anonymousScript;
            anonymousScript.Rule = scriptBody | Empty;
            scriptBody.Rule = statements;

            MarkTransient(directivesOpt, programBody, script, scriptBody);
            #endregion

            #region 3.b.Script Statement Body Rules
            #region Statement Rules
            // Statements are separated by NewLine. The Empty statement alternative lets blank
            // lines and comment-only lines sit between them.
            statements.Rule = MakeStarRule(statements, NewLine, statement);

            statement.Rule = declaration
                | nonBlockStatement
                | label
                | ifStatement
                | forLoop | newForLoop
                | condLoop
                | Empty;
            // Only these statement kinds may follow Then or Else in a single-line If.
            // Declarations, labels, blocks and loops are excluded.
            nonBlockStatement.Rule = subCall
                | assignment
                | incCall
                | incDecCallPost
                | exitContinue
                | goTo
                | returnCommand
                | terminateCommand
                | print;

            // With both wrappers transient, each child of a Statements node is the concrete unit,
            // such as an Assignment or ForLoop, rather than a Statement wrapper.
            MarkTransient(statement, nonBlockStatement);
            #endregion

            #region Assignment
            // The assignment operator is a sibling token between the target variable and the
            // value. The "=" here is only reachable at statement start, so it does not clash with
            // the comparison "=" inside expressions.
            assignment.Rule = variable + assignmentOperator + expression;

            assignmentOperator.Rule = ToTerm("=")
                | "+=" | "-=" | "*=" | "/=" | "<<=" | ">>=";
            // Transient collapses the wrapper to the operator token itself, for example "+=".
            MarkTransient(assignmentOperator);
            #endregion

            #region Declaration
            // The forms are Dim x As Integer and Dim a[10] As Boolean. With Dim, As and the
            // brackets dropped as punctuation, the node holds the identifier, the optional size
            // expression and the type keyword.
            declaration.Rule = ToTerm("Dim") + identifier + "As" + dataType
                | ToTerm("Dim") + identifier + ("[") + expression + ("]") + "As" + dataType;
            dataType.Rule = ToTerm("Integer") | "Boolean";
            MarkTransient(dataType);
            MarkPunctuation("Dim", "As");
            #endregion
            #region Variable
            // A variable is a plain name or an indexed element such as a[i + 1].
            variable.Rule = identifier
                | identifier + ("[") + expression + ("]");

            // functionCall and subCall have the same shape. Context decides which one is built: a
            // call inside an expression becomes a FunctionCall, and a call standing as a statement
            // becomes a SubCall.
            functionCall.Rule = identifier + ("(") + paramList + (")");

            subCall.Rule = identifier + ("(") + paramList + (")");
            // Arguments form a comma-separated list that may be empty. The commas are dropped as
            // punctuation, leaving only the expressions.
            paramList.Rule = MakeStarRule(paramList, ToTerm(","), expression);
            #endregion

            #region # Print Instruction
            // For example, Print(x, "text", ToBool(flag)) gives a PrintParams list of an
            // expression, a string and a ToBool node.
            print.Rule = ToTerm("Print") + "(" + printParams + ")";
            printParams.Rule = MakeStarRule(printParams, ToTerm(","), printExpr);
            printExpr.Rule = printBoolExpr | expression | stringLiteral;
            // ToBool wraps one expression in its own unit, so printing can treat that value as a
            // boolean.
            printBoolExpr.Rule = ToTerm("ToBool") + ToTerm("(") + expression + ToTerm(")");

            MarkTransient(printExpr);
            #endregion
            #endregion

            #region 3.c.Expression
            // Terms are the operands at the bottom of the precedence chain.
            term.Rule = number | logicalConstant | variable | functionCall
                | parantheseExpression
                | incDec
                | incDecPost;

            logicalConstant.Rule = ToTerm("True") | "False";

            parantheseExpression.Rule = ToTerm("(") + expression + ")";

            // incDec and incDecPost are the prefix and postfix forms used as expression values.
            // incCall and incDecCallPost have the same shapes but build IncCallCompilerUnit for
            // standalone statements such as i++.
            incDec.Rule = incDecOperator + variable;
            incDecPost.Rule = variable + incDecOperator;
            incCall.Rule = incDecOperator + variable;
            incDecCallPost.Rule = variable + incDecOperator;
            incDecOperator.Rule = ToTerm("++") | "--";

            /*
             THIS PART OF GRAMMAR WAS MODIFIED TO IMPLEMENT THE OPERATION ORDER
             */
            //operations
            expression.Rule = orOperation | andExpr;

            // Each level refers only to the next tighter level, which sets precedence from loosest
            // to tightest: Or/XOr, And, Not, comparison, shift, + and -, Mod, * and /, unary
            // minus. For example, a + b Mod c * d parses as a + (b Mod (c * d)). Or, And,
            // comparison and Mod recurse on their right operand, so a Or b Or c groups as a Or (b
            // Or c). Shift, add and multiply are left-recursive, so a - b - c is (a - b) - c.
            orOperation.Rule = andExpr + "Or" + expression
                | andExpr + "XOr" + expression;

            andExpr.Rule = andOperation | notExpr;

            andOperation.Rule = notExpr + "And" + andExpr;

            notExpr.Rule = notOperation | compareExpr;

            // Not applies to a comparison, not to another Not or an And, so Not a = b means Not (a
            // = b).
            notOperation.Rule = "Not" + compareExpr;

            compareExpr.Rule = compareOperation | shiftExpr;

            compareOperation.Rule = shiftExpr + compareOp + compareExpr;

            shiftExpr.Rule = shiftOpration | addExpr;

            // The shift amount is an add-level expression, so 1 << 2 + 3 is 1 << 5.
            shiftOpration.Rule = shiftExpr + "<<" + addExpr
                | shiftExpr + ">>" + addExpr;

            addExpr.Rule = addOperation | modExpr;

            addOperation.Rule = addExpr + "+" + modExpr
                | addExpr + "-" + modExpr;

            modExpr.Rule = modOperation | multExpr;

            modOperation.Rule = multExpr + "Mod" + modExpr;

            multExpr.Rule = multOperation | negateExpr;

            multOperation.Rule = multExpr + "*" + negateExpr
                | multExpr + "/" + negateExpr;

            negateExpr.Rule = negateOperation | term;

            // Unary minus takes only a term, so a double negation must be written as -(-x).
            negateOperation.Rule = ToTerm("-") + term;
            compareOp.Rule = ToTerm("=") | "<>" | "<" | "<=" | ">" | ">=";
            // Collapsing the pass-through levels leaves each BinaryCompilerUnit with three
            // children: left operand, operator token and right operand. Parentheses are
            // punctuation, so (a + b) * c gives a MultOperation whose left child is the
            // AddOperation itself.
            MarkTransient(expression, term, incDecOperator, compareOp, parantheseExpression);
            MarkTransient(andExpr, notExpr, compareExpr, compareOp, shiftExpr, addExpr, modExpr, multExpr, negateExpr);
            // This keeps ++ and -- out of the expected-symbol lists shown in syntax error
            // messages.
            MarkNotReported("++", "--");
            #endregion

            #region 3.d.Exit/Continue
            // For example, Exit For or Continue Do. Both parts are transient (328), so the unit
            // receives the two keyword tokens.
            exitContinue.Rule = exitContinueKey + exitContinueOption;
            exitContinueKey.Rule = ToTerm("Exit") | "Continue";
            exitContinueOption.Rule = ToTerm("Do") | "For" | "While";
            #endregion

            #region 3.e.Goto
            // GoTo and GoSub share one unit; the kept keyword token tells them apart.
            goTo.Rule = gotoOption + identifier;
            gotoOption.Rule = ToTerm("GoTo") | "GoSub";
            #endregion

            #region 3.f.Label
            // A label is a name followed by a colon, which is dropped as punctuation, so the Label
            // node keeps only the identifier.
            label.Rule = identifier + ":";
            MarkPunctuation(":");
            #endregion

            #region 3.g.Special Commands
            // Return and Terminate both build SingleCommandCompilerUnit and are told apart by
            // their term.
            returnCommand.Rule = ToTerm("Return");
            terminateCommand.Rule = ToTerm("Terminate");

            MarkTransient(exitContinueKey, exitContinueOption, gotoOption);
            #endregion

            #region 3.h.If
            ifStatement.Rule = nonBlockIf | blockIf;

            // This is the single-line form, for example If x > 0 Then y = 1 Else y = 2.
            nonBlockIf.Rule = ToTerm("If") + expression + "Then"
                                + nonBlockStatement + nonBlockElseOpt;
            nonBlockElseOpt.Rule = ToTerm("Else") + nonBlockStatement | Empty;

            // In the block form, Then is optional and a line break follows the condition. The End
            // and If tokens close the block after the ElseIf chain.
            blockIf.Rule = ToTerm("If") + expression + thenOption
                                + NewLine
                                + statements
                                + elseIf
                                + "End" + "If";
            thenOption.Rule = ToTerm("Then") | Empty;
            // ElseIf nests recursively, and each link carries its own condition, body and next
            // link. The chain ends in an Else block or Empty, and the Empty case still yields an
            // ElseIf node with no children.
            elseIf.Rule = ToTerm("ElseIf") + expression + thenOption
                                + NewLine
                                + statements
                                + elseIf
                | elseBlock
                | Empty;

            elseBlock.Rule = ToTerm("Else") + NewLine + statements;

            MarkTransient(ifStatement, thenOption);

            #endregion

            #region 3.i.ForLoop
            // This is the counted loop: For i = 1 To 10 Step 2 ... Next i. Step and the variable
            // after Next are optional.
            forLoop.Rule = ToTerm("For") + variable + "=" + expression
                            + "To" + expression + forStep
                            + NewLine
                            + statements + ToTerm("Next") + forNextVariable;
            // This is the conditional form: For i = 0 AndWhile i < 10 Evaluate i++ ... Next. It
            // shares ForCompilerUnit with forLoop, and the kept "To" or "AndWhile" token
            // distinguishes them.
            newForLoop.Rule = ToTerm("For") + variable + "=" + expression
                            + "AndWhile" + expression + evaluate
                            + NewLine
                            + statements + ToTerm("Next") + forNextVariable;
            forStep.Rule = ("Step" + expression) | Empty;
            evaluate.Rule = ("Evaluate" + evalExpr) | Empty;
            // The Evaluate action may only be an assignment or a standalone increment or
            // decrement.
            evalExpr.Rule = assignment | incCall | incDecCallPost;
            forNextVariable.Rule = variable | Empty;

            MarkTransient(evalExpr);
            // These names are upper-case, but because the grammar is case-insensitive they find
            // the Next, Step and Evaluate key terms, which are then dropped from the tree.
            MarkPunctuation("NEXT", "STEP", "EVALUATE");
            #endregion

            #region 3.j.ConditionalLoop
            condLoop.Rule = doTestLoop | doLoopTest | whileLoop;
            // This is a pre-test loop, Do While x ... Loop or Do Until x ... Loop. doLoopTest is
            // the post-test form, Do ... Loop Until x. The unit can tell them apart because the
            // condition comes before the body in one and after it in the other.
            doTestLoop.Rule = ToTerm("Do") + loopType + expression
                                + NewLine
                                + statements + ToTerm("Loop");
            doLoopTest.Rule = ToTerm("Do") + NewLine
                                + statements + ToTerm("Loop") + loopType + expression;
            loopType.Rule = ToTerm("While") | ToTerm("Until");
            // This is the While x ... End While form, which shares the same unit as the Do loops.
            whileLoop.Rule = ToTerm("While") + expression + NewLine
                                + statements + ToTerm("End") + ToTerm("While");

            // loopType is transient, so the While or Until keyword token stays as a child that the
            // unit can inspect.
            MarkTransient(condLoop, loopType);
            MarkPunctuation("LOOP", "DO");
            #endregion
            #endregion

            #region Common Statement Rules

            //Matching braces (including those used to enclose list expressions) will be marked for highlighting.
            MarkPunctuation("(", ")", "[", "]", ",");
            // These registered pairs let Irony match opening and closing brackets.
            RegisterBracePair("(", ")");
            RegisterBracePair("[", "]");

            #endregion

            #region Tail Operations
            
            // CreateAst makes Irony call BuildAst after a successful parse.
            LanguageFlags = LanguageFlags.CreateAst;

            Root = program;
            #endregion
        }

        // Irony 1.5.3 wants a node type on every term; the compiler units expect a term without one to get no node.
        // Children are built first, so a unit's Init finds their nodes.
        public override void BuildAst(LanguageData language, ParseTree parseTree)
        {
            // Nothing is built when the parse produced no root.
            if (parseTree.Root != null) BuildAst(parseTree.Root);
        }

        /// <summary>
        /// This walks the tree in post-order: all children first, then the node itself.
        /// </summary>
        private static void BuildAst(ParseTreeNode treeNode)
        {
            // Recursing before creating this node's unit means that, when Init runs, child units
            // have already been created.
            foreach (var child in treeNode.ChildNodes) BuildAst(child);
            var nodeType = treeNode.Term.AstConfig.NodeType;
            // A unit is created only for terms that name a node type, and it is initialised from
            // its parse node. This method does not keep the instance.
            if (nodeType != null) ((Irony.Ast.AstNode)Activator.CreateInstance(nodeType)).Init(null, treeNode);
        }
    }
}
