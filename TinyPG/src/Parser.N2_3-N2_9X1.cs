/*
 * Builds one chain of the parse tree by recursive descent. Each rule method adds a node for its
 * own rule under the parent it is given. It peeks at the next token through the shared scanner,
 * consumes one terminal of an accepted kind, and hands the new node to at most one following rule.
 * For k from 3 to 8, base rule N2_k accepts t2_k, t2_(k+1) or x2, and its partner N2_kX accepts
 * t2_(k+1) or t2_k; no call goes back to a rule already on the current path. Errors collect in
 * tree.Errors, and each node's range is merged into its parent's when its method ends.
 */
using System;
namespace TinyPG
{
	public partial class Parser
	{
		/// <summary>
		/// Entry rule of the chain. For example, the tokens x2 t2_4 t2_6 t2_8 x2 eof go through
		/// N2_3, N2_3X, N2_5, N2_7, N2_9 and N2_9X1, in that order. Each of those six rule nodes
		/// holds one terminal and the next rule, so the tree is a single nested path. N2_3's range
		/// ends up spanning from x2 to eof.
		/// </summary>
		private void ParseN2_3(ParseNode parent)
		{
			Token t;
			ParseNode node;
			// The rule node takes a token of its own rule type from the scanner. It is attached to
			// the parent before any child is parsed, so it stays in the tree even if this rule
			// later fails.
			ParseNode nt = parent.CreateNode(scanner.GetToken(TokenType.N2_3), "N2_3");
			parent.Nodes.Add(nt);
			// Only the three listed kinds lead anywhere; any other kind falls to the default
			// branch.
			t = scanner.LookAhead(TokenType.t2_3,TokenType.t2_4,TokenType.x2);

			switch (t.Type)
			{
				case TokenType.t2_3:
					t = scanner.Scan(TokenType.t2_3);
					// The terminal's node is added and nt's range is widened before the type
					// check, so a mismatched token still appears as a child.
					node = nt.CreateNode(t, t.ToString()); nt.Token.UpdateRange(t);
					nt.Nodes.Add(node);
					// If Scan hands back a token of another type, a Structure error is recorded.
					// The early return then skips the UpdateRange at the end, so this rule's range
					// never reaches the parent.
					if (t.Type != TokenType.t2_3)
					{
						tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t2_3, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
						return;
					}
					// Nothing follows the child call in any branch. Once the child returns, this
					// method only merges ranges, so the whole remaining descent runs inside this
					// call.
					ParseN2_4(nt);
					break;
				case TokenType.t2_4:
					t = scanner.Scan(TokenType.t2_4);
					node = nt.CreateNode(t, t.ToString()); nt.Token.UpdateRange(t);
					nt.Nodes.Add(node);
					if (t.Type != TokenType.t2_4)
					{
						tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t2_4, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
						return;
					}
					ParseN2_5(nt);
					break;
				case TokenType.x2:
					t = scanner.Scan(TokenType.x2);
					node = nt.CreateNode(t, t.ToString()); nt.Token.UpdateRange(t);
					nt.Nodes.Add(node);
					if (t.Type != TokenType.x2)
					{
						tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.x2, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
						return;
					}
					ParseN2_3X(nt);
					break;
				// This is reached when none of the accepted tokens is next. It records ErrorLevel.NotLL1Rule
				// with no expected type and consumes nothing. It breaks instead of returning, so
				// the parent range is still updated with whatever this node holds.
				default:
					tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found.", ErrorLevel.NotLL1Rule, 0, t.StartPos, t.StartPos, t.Length));
					break;
			}
			// Runs after every branch except an early return. Because each rule does this on its
			// way out, ranges fold upward from the deepest rule to the root of the chain.
			parent.Token.UpdateRange(nt.Token);
			}
		/// <summary>
		/// Partner of N2_3, entered after x2. It takes the same two terminals as N2_3's first two
		/// branches, but leads each into the same rule that N2_3 would. So x2 t2_3 ends up in N2_4
		/// just as a bare t2_3 would.
		/// </summary>
		private void ParseN2_3X(ParseNode parent)
		{
			Token t;
			ParseNode node;
			ParseNode nt = parent.CreateNode(scanner.GetToken(TokenType.N2_3X), "N2_3X");
			parent.Nodes.Add(nt);
			// Unlike the base rule, x2 is not accepted here, so two x2 tokens in a row end in the
			// default error.
			t = scanner.LookAhead(TokenType.t2_4,TokenType.t2_3);

			switch (t.Type)
			{
				case TokenType.t2_4:
					t = scanner.Scan(TokenType.t2_4);
					node = nt.CreateNode(t, t.ToString()); nt.Token.UpdateRange(t);
					nt.Nodes.Add(node);
					if (t.Type != TokenType.t2_4)
					{
						tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t2_4, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
						return;
					}
					ParseN2_5(nt);
					break;
				case TokenType.t2_3:
					t = scanner.Scan(TokenType.t2_3);
					node = nt.CreateNode(t, t.ToString()); nt.Token.UpdateRange(t);
					nt.Nodes.Add(node);
					if (t.Type != TokenType.t2_3)
					{
						tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t2_3, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
						return;
					}
					ParseN2_4(nt);
					break;
				// On this path nt stays in the tree with no children and no token is consumed. The
				// callers above then just finish their own range updates.
				default:
					tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found.", ErrorLevel.NotLL1Rule, 0, t.StartPos, t.StartPos, t.Length));
					break;
			}
			parent.Token.UpdateRange(nt.Token);
			}
		/// <summary>
		/// Same shape as N2_3, shifted up by one: t2_4 leads to N2_5, t2_5 to N2_6, and x2 to the
		/// partner N2_4X.
		/// </summary>
		private void ParseN2_4(ParseNode parent)
		{
			Token t;
			ParseNode node;
			ParseNode nt = parent.CreateNode(scanner.GetToken(TokenType.N2_4), "N2_4");
			parent.Nodes.Add(nt);
			t = scanner.LookAhead(TokenType.t2_4,TokenType.t2_5,TokenType.x2);

			switch (t.Type)
			{
				case TokenType.t2_4:
					t = scanner.Scan(TokenType.t2_4);
					node = nt.CreateNode(t, t.ToString()); nt.Token.UpdateRange(t);
					nt.Nodes.Add(node);
					if (t.Type != TokenType.t2_4)
					{
						tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t2_4, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
						return;
					}
					ParseN2_5(nt);
					break;
				case TokenType.t2_5:
					t = scanner.Scan(TokenType.t2_5);
					node = nt.CreateNode(t, t.ToString()); nt.Token.UpdateRange(t);
					nt.Nodes.Add(node);
					if (t.Type != TokenType.t2_5)
					{
						tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t2_5, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
						return;
					}
					ParseN2_6(nt);
					break;
				case TokenType.x2:
					t = scanner.Scan(TokenType.x2);
					node = nt.CreateNode(t, t.ToString()); nt.Token.UpdateRange(t);
					nt.Nodes.Add(node);
					if (t.Type != TokenType.x2)
					{
						tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.x2, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
						return;
					}
					// x2 is consumed here, so N2_4X looks at the token after it.
					ParseN2_4X(nt);
					break;
				default:
					tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found.", ErrorLevel.NotLL1Rule, 0, t.StartPos, t.StartPos, t.Length));
					break;
			}
			parent.Token.UpdateRange(nt.Token);
			}
		/// <summary>
		/// Partner of N2_4. Its branch for t2_5 reaches N2_6, and its branch for t2_4 reaches N2_5,
		/// matching the base rule's first two branches.
		/// </summary>
		private void ParseN2_4X(ParseNode parent)
		{
			Token t;
			ParseNode node;
			ParseNode nt = parent.CreateNode(scanner.GetToken(TokenType.N2_4X), "N2_4X");
			parent.Nodes.Add(nt);
			t = scanner.LookAhead(TokenType.t2_5,TokenType.t2_4);

			switch (t.Type)
			{
				case TokenType.t2_5:
					t = scanner.Scan(TokenType.t2_5);
					node = nt.CreateNode(t, t.ToString()); nt.Token.UpdateRange(t);
					nt.Nodes.Add(node);
					if (t.Type != TokenType.t2_5)
					{
						tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t2_5, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
						return;
					}
					ParseN2_6(nt);
					break;
				case TokenType.t2_4:
					t = scanner.Scan(TokenType.t2_4);
					node = nt.CreateNode(t, t.ToString()); nt.Token.UpdateRange(t);
					nt.Nodes.Add(node);
					if (t.Type != TokenType.t2_4)
					{
						tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t2_4, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
						return;
					}
					ParseN2_5(nt);
					break;
				default:
					tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found.", ErrorLevel.NotLL1Rule, 0, t.StartPos, t.StartPos, t.Length));
					break;
			}
			parent.Token.UpdateRange(nt.Token);
			}
		/// <summary>
		/// Same shape again: t2_5 leads to N2_6, t2_6 to N2_7, and x2 to N2_5X.
		/// </summary>
		private void ParseN2_5(ParseNode parent)
		{
			Token t;
			ParseNode node;
			ParseNode nt = parent.CreateNode(scanner.GetToken(TokenType.N2_5), "N2_5");
			parent.Nodes.Add(nt);
			t = scanner.LookAhead(TokenType.t2_5,TokenType.t2_6,TokenType.x2);

			switch (t.Type)
			{
				case TokenType.t2_5:
					t = scanner.Scan(TokenType.t2_5);
					node = nt.CreateNode(t, t.ToString()); nt.Token.UpdateRange(t);
					nt.Nodes.Add(node);
					if (t.Type != TokenType.t2_5)
					{
						tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t2_5, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
						return;
					}
					ParseN2_6(nt);
					break;
				case TokenType.t2_6:
					t = scanner.Scan(TokenType.t2_6);
					node = nt.CreateNode(t, t.ToString()); nt.Token.UpdateRange(t);
					nt.Nodes.Add(node);
					if (t.Type != TokenType.t2_6)
					{
						tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t2_6, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
						return;
					}
					ParseN2_7(nt);
					break;
				case TokenType.x2:
					t = scanner.Scan(TokenType.x2);
					node = nt.CreateNode(t, t.ToString()); nt.Token.UpdateRange(t);
					nt.Nodes.Add(node);
					if (t.Type != TokenType.x2)
					{
						tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.x2, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
						return;
					}
					// N2_5X accepts t2_6 or t2_5; a second x2 is not accepted there.
					ParseN2_5X(nt);
					break;
				default:
					tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found.", ErrorLevel.NotLL1Rule, 0, t.StartPos, t.StartPos, t.Length));
					break;
			}
			parent.Token.UpdateRange(nt.Token);
			}
		/// <summary>
		/// Partner of N2_5. Both branches consume one terminal and continue into N2_7 or N2_6, so
		/// this rule adds exactly one level of depth before handing off.
		/// </summary>
		private void ParseN2_5X(ParseNode parent)
		{
			Token t;
			ParseNode node;
			ParseNode nt = parent.CreateNode(scanner.GetToken(TokenType.N2_5X), "N2_5X");
			parent.Nodes.Add(nt);
			t = scanner.LookAhead(TokenType.t2_6,TokenType.t2_5);

			switch (t.Type)
			{
				case TokenType.t2_6:
					t = scanner.Scan(TokenType.t2_6);
					node = nt.CreateNode(t, t.ToString()); nt.Token.UpdateRange(t);
					nt.Nodes.Add(node);
					if (t.Type != TokenType.t2_6)
					{
						tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t2_6, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
						return;
					}
					ParseN2_7(nt);
					break;
				case TokenType.t2_5:
					t = scanner.Scan(TokenType.t2_5);
					node = nt.CreateNode(t, t.ToString()); nt.Token.UpdateRange(t);
					nt.Nodes.Add(node);
					if (t.Type != TokenType.t2_5)
					{
						tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t2_5, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
						return;
					}
					ParseN2_6(nt);
					break;
				default:
					tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found.", ErrorLevel.NotLL1Rule, 0, t.StartPos, t.StartPos, t.Length));
					break;
			}
			parent.Token.UpdateRange(nt.Token);
			}
		/// <summary>
		/// t2_6 leads to N2_7, t2_7 to N2_8, and x2 to N2_6X.
		/// </summary>
		private void ParseN2_6(ParseNode parent)
		{
			Token t;
			ParseNode node;
			ParseNode nt = parent.CreateNode(scanner.GetToken(TokenType.N2_6), "N2_6");
			parent.Nodes.Add(nt);
			t = scanner.LookAhead(TokenType.t2_6,TokenType.t2_7,TokenType.x2);

			switch (t.Type)
			{
				case TokenType.t2_6:
					t = scanner.Scan(TokenType.t2_6);
					node = nt.CreateNode(t, t.ToString()); nt.Token.UpdateRange(t);
					nt.Nodes.Add(node);
					if (t.Type != TokenType.t2_6)
					{
						tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t2_6, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
						return;
					}
					ParseN2_7(nt);
					break;
				case TokenType.t2_7:
					t = scanner.Scan(TokenType.t2_7);
					node = nt.CreateNode(t, t.ToString()); nt.Token.UpdateRange(t);
					nt.Nodes.Add(node);
					if (t.Type != TokenType.t2_7)
					{
						tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t2_7, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
						return;
					}
					ParseN2_8(nt);
					break;
				case TokenType.x2:
					t = scanner.Scan(TokenType.x2);
					node = nt.CreateNode(t, t.ToString()); nt.Token.UpdateRange(t);
					nt.Nodes.Add(node);
					if (t.Type != TokenType.x2)
					{
						tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.x2, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
						return;
					}
					ParseN2_6X(nt);
					break;
				default:
					tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found.", ErrorLevel.NotLL1Rule, 0, t.StartPos, t.StartPos, t.Length));
					break;
			}
			parent.Token.UpdateRange(nt.Token);
			}
		/// <summary>
		/// Partner of N2_6: t2_7 continues in N2_8 and t2_6 in N2_7.
		/// </summary>
		private void ParseN2_6X(ParseNode parent)
		{
			Token t;
			ParseNode node;
			ParseNode nt = parent.CreateNode(scanner.GetToken(TokenType.N2_6X), "N2_6X");
			parent.Nodes.Add(nt);
			t = scanner.LookAhead(TokenType.t2_7,TokenType.t2_6);

			switch (t.Type)
			{
				case TokenType.t2_7:
					t = scanner.Scan(TokenType.t2_7);
					node = nt.CreateNode(t, t.ToString()); nt.Token.UpdateRange(t);
					nt.Nodes.Add(node);
					if (t.Type != TokenType.t2_7)
					{
						tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t2_7, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
						return;
					}
					ParseN2_8(nt);
					break;
				case TokenType.t2_6:
					t = scanner.Scan(TokenType.t2_6);
					node = nt.CreateNode(t, t.ToString()); nt.Token.UpdateRange(t);
					nt.Nodes.Add(node);
					if (t.Type != TokenType.t2_6)
					{
						tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t2_6, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
						return;
					}
					ParseN2_7(nt);
					break;
				default:
					tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found.", ErrorLevel.NotLL1Rule, 0, t.StartPos, t.StartPos, t.Length));
					break;
			}
			parent.Token.UpdateRange(nt.Token);
			}
		/// <summary>
		/// t2_7 leads to N2_8, t2_8 goes straight to N2_9, and x2 to N2_7X.
		/// </summary>
		private void ParseN2_7(ParseNode parent)
		{
			Token t;
			ParseNode node;
			ParseNode nt = parent.CreateNode(scanner.GetToken(TokenType.N2_7), "N2_7");
			parent.Nodes.Add(nt);
			t = scanner.LookAhead(TokenType.t2_7,TokenType.t2_8,TokenType.x2);

			switch (t.Type)
			{
				case TokenType.t2_7:
					t = scanner.Scan(TokenType.t2_7);
					node = nt.CreateNode(t, t.ToString()); nt.Token.UpdateRange(t);
					nt.Nodes.Add(node);
					if (t.Type != TokenType.t2_7)
					{
						tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t2_7, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
						return;
					}
					ParseN2_8(nt);
					break;
				case TokenType.t2_8:
					t = scanner.Scan(TokenType.t2_8);
					node = nt.CreateNode(t, t.ToString()); nt.Token.UpdateRange(t);
					nt.Nodes.Add(node);
					if (t.Type != TokenType.t2_8)
					{
						tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t2_8, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
						return;
					}
					// The t2_8 branch skips N2_8 and enters N2_9 directly, so the next token must
					// be t2_9 or x2 for parsing to go on.
					ParseN2_9(nt);
					break;
				case TokenType.x2:
					t = scanner.Scan(TokenType.x2);
					node = nt.CreateNode(t, t.ToString()); nt.Token.UpdateRange(t);
					nt.Nodes.Add(node);
					if (t.Type != TokenType.x2)
					{
						tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.x2, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
						return;
					}
					ParseN2_7X(nt);
					break;
				default:
					tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found.", ErrorLevel.NotLL1Rule, 0, t.StartPos, t.StartPos, t.Length));
					break;
			}
			parent.Token.UpdateRange(nt.Token);
			}
		/// <summary>
		/// Partner of N2_7. Its t2_8 branch also enters N2_9 directly, and its t2_7 branch enters
		/// N2_8.
		/// </summary>
		private void ParseN2_7X(ParseNode parent)
		{
			Token t;
			ParseNode node;
			ParseNode nt = parent.CreateNode(scanner.GetToken(TokenType.N2_7X), "N2_7X");
			parent.Nodes.Add(nt);
			t = scanner.LookAhead(TokenType.t2_8,TokenType.t2_7);

			switch (t.Type)
			{
				case TokenType.t2_8:
					t = scanner.Scan(TokenType.t2_8);
					node = nt.CreateNode(t, t.ToString()); nt.Token.UpdateRange(t);
					nt.Nodes.Add(node);
					if (t.Type != TokenType.t2_8)
					{
						tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t2_8, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
						return;
					}
					ParseN2_9(nt);
					break;
				case TokenType.t2_7:
					t = scanner.Scan(TokenType.t2_7);
					node = nt.CreateNode(t, t.ToString()); nt.Token.UpdateRange(t);
					nt.Nodes.Add(node);
					if (t.Type != TokenType.t2_7)
					{
						tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t2_7, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
						return;
					}
					ParseN2_8(nt);
					break;
				default:
					tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found.", ErrorLevel.NotLL1Rule, 0, t.StartPos, t.StartPos, t.Length));
					break;
			}
			parent.Token.UpdateRange(nt.Token);
			}
		/// <summary>
		/// Last rule that still accepts three kinds. Its t2_9 branch leaves the base N2_9 rule out
		/// of the path.
		/// </summary>
		private void ParseN2_8(ParseNode parent)
		{
			Token t;
			ParseNode node;
			ParseNode nt = parent.CreateNode(scanner.GetToken(TokenType.N2_8), "N2_8");
			parent.Nodes.Add(nt);
			t = scanner.LookAhead(TokenType.t2_8,TokenType.t2_9,TokenType.x2);

			switch (t.Type)
			{
				case TokenType.t2_8:
					t = scanner.Scan(TokenType.t2_8);
					node = nt.CreateNode(t, t.ToString()); nt.Token.UpdateRange(t);
					nt.Nodes.Add(node);
					if (t.Type != TokenType.t2_8)
					{
						tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t2_8, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
						return;
					}
					ParseN2_9(nt);
					break;
				case TokenType.t2_9:
					t = scanner.Scan(TokenType.t2_9);
					node = nt.CreateNode(t, t.ToString()); nt.Token.UpdateRange(t);
					nt.Nodes.Add(node);
					if (t.Type != TokenType.t2_9)
					{
						tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t2_9, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
						return;
					}
					// In this rule, as in N2_8X, t2_9 continues into N2_9X2.
					ParseN2_9X2(nt);
					break;
				case TokenType.x2:
					t = scanner.Scan(TokenType.x2);
					node = nt.CreateNode(t, t.ToString()); nt.Token.UpdateRange(t);
					nt.Nodes.Add(node);
					if (t.Type != TokenType.x2)
					{
						tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.x2, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
						return;
					}
					// N2_8X then takes t2_9 or t2_8.
					ParseN2_8X(nt);
					break;
				default:
					tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found.", ErrorLevel.NotLL1Rule, 0, t.StartPos, t.StartPos, t.Length));
					break;
			}
			parent.Token.UpdateRange(nt.Token);
			}
		/// <summary>
		/// Partner of N2_8. After t2_9 it goes to N2_9X2, and after t2_8 it goes to N2_9, so both
		/// branches end the numbered base rules.
		/// </summary>
		private void ParseN2_8X(ParseNode parent)
		{
			Token t;
			ParseNode node;
			ParseNode nt = parent.CreateNode(scanner.GetToken(TokenType.N2_8X), "N2_8X");
			parent.Nodes.Add(nt);
			t = scanner.LookAhead(TokenType.t2_9,TokenType.t2_8);

			switch (t.Type)
			{
				case TokenType.t2_9:
					t = scanner.Scan(TokenType.t2_9);
					node = nt.CreateNode(t, t.ToString()); nt.Token.UpdateRange(t);
					nt.Nodes.Add(node);
					if (t.Type != TokenType.t2_9)
					{
						tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t2_9, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
						return;
					}
					// N2_9X2 is reached from three places: here, N2_8 and N2_9, each time right
					// after a t2_9 has been consumed.
					ParseN2_9X2(nt);
					break;
				case TokenType.t2_8:
					t = scanner.Scan(TokenType.t2_8);
					node = nt.CreateNode(t, t.ToString()); nt.Token.UpdateRange(t);
					nt.Nodes.Add(node);
					if (t.Type != TokenType.t2_8)
					{
						tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t2_8, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
						return;
					}
					ParseN2_9(nt);
					break;
				default:
					tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found.", ErrorLevel.NotLL1Rule, 0, t.StartPos, t.StartPos, t.Length));
					break;
			}
			parent.Token.UpdateRange(nt.Token);
			}
		/// <summary>
		/// Narrowest base rule. It has no branch for a following numbered terminal, only t2_9 into
		/// N2_9X2 or x2 into N2_9X1.
		/// </summary>
		private void ParseN2_9(ParseNode parent)
		{
			Token t;
			ParseNode node;
			ParseNode nt = parent.CreateNode(scanner.GetToken(TokenType.N2_9), "N2_9");
			parent.Nodes.Add(nt);
			// With only two kinds listed, a token such as eof at this point goes to the default
			// error rather than being accepted.
			t = scanner.LookAhead(TokenType.t2_9,TokenType.x2);

			switch (t.Type)
			{
				case TokenType.t2_9:
					t = scanner.Scan(TokenType.t2_9);
					node = nt.CreateNode(t, t.ToString()); nt.Token.UpdateRange(t);
					nt.Nodes.Add(node);
					if (t.Type != TokenType.t2_9)
					{
						tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t2_9, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
						return;
					}
					ParseN2_9X2(nt);
					break;
				case TokenType.x2:
					t = scanner.Scan(TokenType.x2);
					node = nt.CreateNode(t, t.ToString()); nt.Token.UpdateRange(t);
					nt.Nodes.Add(node);
					if (t.Type != TokenType.x2)
					{
						tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.x2, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
						return;
					}
					// After x2 the chain must end with eof or a final t2_9.
					ParseN2_9X1(nt);
					break;
				default:
					tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found.", ErrorLevel.NotLL1Rule, 0, t.StartPos, t.StartPos, t.Length));
					break;
			}
			parent.Token.UpdateRange(nt.Token);
			}
		/// <summary>
		/// Terminal rule of the x2 path. It consumes one token and calls no further rule, so the
		/// descent unwinds from here and each caller merges its range in turn.
		/// </summary>
		private void ParseN2_9X1(ParseNode parent)
		{
			Token t;
			ParseNode node;
			ParseNode nt = parent.CreateNode(scanner.GetToken(TokenType.N2_9X1), "N2_9X1");
			parent.Nodes.Add(nt);
			// eof is one of the accepted kinds, so input that runs out right after x2 still parses
			// without error here.
			t = scanner.LookAhead(TokenType.eof,TokenType.t2_9);

			switch (t.Type)
			{
				case TokenType.eof:
					t = scanner.Scan(TokenType.eof);
					node = nt.CreateNode(t, t.ToString()); nt.Token.UpdateRange(t);
					nt.Nodes.Add(node);
					if (t.Type != TokenType.eof)
					{
						tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.eof, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
						return;
					}
					// No rule follows, so the branch ends with the eof node as the only child.
					break;
				case TokenType.t2_9:
					t = scanner.Scan(TokenType.t2_9);
					node = nt.CreateNode(t, t.ToString()); nt.Token.UpdateRange(t);
					nt.Nodes.Add(node);
					if (t.Type != TokenType.t2_9)
					{
						tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t2_9, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
						return;
					}
					// A trailing t2_9 also ends the chain. Whatever tokens follow it are not read
					// by this rule.
					break;
				default:
					tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found.", ErrorLevel.NotLL1Rule, 0, t.StartPos, t.StartPos, t.Length));
					break;
			}
			// The last range merge of the chain. When N2_9X1 ends normally, every rule above it
			// has its range extended to cover this final token.
			parent.Token.UpdateRange(nt.Token);
			}

	}
}
