/*
 * Turns an input string into a ParseTree by recursive descent, collecting mismatches in the tree's
 * Errors list instead of stopping at the first one. Parse resets the shared scanner and stores the
 * target tree in a field, and it must do both before any rule method runs, because every Parse*
 * method below reads tokens from that scanner and writes errors to that field. Each rule method
 * creates a node for its rule under the node it is given, consumes terminals with Scan, calls the
 * method for the next rule, and then widens its parent's text range by its own. Start takes an
 * optional Get rule followed by EOF, and Get1 opens a ladder of N1_k rules in which each token
 * moves one or two rungs up, with x1 routing through an N1_kX variant.
 */
using System;

namespace TinyPG {
    public partial class Parser {
        /// <summary>
        /// The one token source shared by all rule methods. Each Scan advances it, so rule methods
        /// must run in grammar order on one instance. It is set once in the constructor and
        /// re-initialised on every Parse call, so the same scanner is reused for every input.
        /// </summary>
        private Scanner scanner;
        /// <summary>
        /// The tree that receives errors. Rule methods read this field rather than a parameter, and
        /// each Parse call overwrites it, so two overlapping Parse calls on one instance would
        /// share both this field and the scanner.
        /// </summary>
        private ParseTree tree;

		/// <summary>
		/// Only stores the scanner; Init is not called here, so a fresh input is loaded on each
		/// Parse rather than at construction.
		/// </summary>
		public Parser(Scanner scanner) {
			this.scanner = scanner;
		}

	    /// <summary>
	    /// Builds a new ParseTree on each call, so results from earlier calls are left untouched,
	    /// then delegates to the two-argument overload.
	    /// </summary>
	    public ParseTree Parse(string input)
        {
            tree = new ParseTree();
			return Parse(input, tree);
        }
        
        /// <summary>
        /// The given tree is used as-is: a Start node is appended to its Nodes and errors are
        /// appended to its Errors, so passing a tree that was already used adds to it rather than
        /// replacing its content.
        /// </summary>
        public ParseTree Parse(string input, ParseTree tree)
        {
		    // Loads the input before any rule method peeks or scans; without it the scanner would
		    // still hold the previous input.
		    scanner.Init(input);
            // The parameter shadows the field, so this assignment is what points every rule
            // method's tree.Errors.Add at the caller's tree.
            this.tree = tree;

			// The tree itself is passed as the parent node, so the Start node becomes its child
			// and the root's range is widened when ParseStart finishes normally.
			ParseStart(tree);

			// detecting remainder of unparsed characters
			tree.Skipped = scanner.Skipped;
			// The tree is returned whether or not errors were found; callers must check Errors
			// (and Skipped) to know whether the input matched.
			return tree;
        }



private void ParseStart(ParseNode parent)
// <Start> ::= (<Get1> | <Get2> | <Get3> | <Get4> | <Get5> | <Get6>)? EOF;
{
	    Token token;
	    ParseNode node;
    // The branch node is added to the parent before anything is matched, so even a parse that
    // fails at once leaves a Start node in the tree. The token from GetToken carries the rule's
    // own type, and its range grows as terminals are added below.
    ParseNode branch = parent.CreateNode(scanner.GetToken(TokenType.Start),"Start");
    parent.Nodes.Add(branch);

    // LookAhead only picks the branch; the Get method chosen then consumes the token itself with
    // Scan. If the next token is none of the six starters, the optional part is skipped and only
    // EOF is required, so input that yields eof at once produces a tree with just the EOF node and
    // no errors.
    token = scanner.LookAhead(TokenType.t1,TokenType.t2,TokenType.t3,TokenType.t4,TokenType.t5,TokenType.t6);
		if (!(token.Type == TokenType.t1 || token.Type == TokenType.t2 || token.Type == TokenType.t3 || token.Type == TokenType.t4 || token.Type == TokenType.t5 || token.Type == TokenType.t6))
		{
		  // optional
		} else {
        // choice
        token = scanner.LookAhead(TokenType.t1,TokenType.t2,TokenType.t3,TokenType.t4,TokenType.t5,TokenType.t6);
        // The case taken depends only on the peeked type. The chosen Get method runs to completion
        // even if it records errors inside, and control then falls through to the EOF check below.
        switch (token.Type)
        {
            case TokenType.t1:
                ParseGet1(branch);
                break;
            case TokenType.t2:
                ParseGet2(branch);
                break;
            case TokenType.t3:
                ParseGet3(branch);
                break;
            case TokenType.t4:
                ParseGet4(branch);
                break;
            case TokenType.t5:
                ParseGet5(branch);
                break;
            case TokenType.t6:
                ParseGet6(branch);
                break;
            default:
                // Nothing is consumed here, so the token that caused this error is still waiting
                // for the EOF scan that follows.
                tree.Errors.Add(new ParseError("Unexpected token '"+token.Text.Replace("\n","")+"' found.", ErrorLevel.NotLL1Rule, 0, token.StartPos, token.StartPos, token.Length));
                break;
        }
		}
				// check if there is a token for 'EOF'
				token=scanner.Scan(TokenType.eof);
					// The node is built from whatever Scan returned, even when it is not eof, so
					// the tree shows the offending token and the Start range is widened to include
					// it.
					node = branch.CreateNode(token, token.ToString());
					branch.Token.UpdateRange(token);
					branch.Nodes.Add(node);
					if (!(token.Type == TokenType.eof)) {
						// Errors for a wrong token at a fixed grammar position use
						// ErrorLevel.Structure; errors for a failed choice use ErrorLevel.NotLL1Rule,
						// so callers can tell the two apart.
						tree.Errors.Add(new ParseError("Unexpected token '"+token.Text.Replace("\n","")+"' found. Expected " + TokenType.eof, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
						// Returning here skips the final range update, so the root's range is not
						// widened by the Start branch when EOF is missing.
						return;
					}

    // Rolls the Start branch's range, built up from all tokens below it, into the root node.
    parent.Token.UpdateRange(branch.Token);
}
//--------------------------------------------------------------------------------
private void ParseGet1(ParseNode parent)
// <Get1> ::= t1 <N1_1>;
{
	    Token token;
	    ParseNode node;
    // Get1 is a plain sequence: t1 must come first, then one N1_1. No lookahead is needed because
    // ParseStart already chose this rule from a peeked t1.
    ParseNode branch = parent.CreateNode(scanner.GetToken(TokenType.Get1),"Get1");
    parent.Nodes.Add(branch);

				// check if there is a token for 't1'
				token=scanner.Scan(TokenType.t1);
					// The scanned token is attached before its type is checked, so a wrong token
					// still appears as a child of Get1.
					node = branch.CreateNode(token, token.ToString());
					branch.Token.UpdateRange(token);
					branch.Nodes.Add(node);
					// A wrong leading token ends Get1 before N1_1 is tried, so nothing after it is
					// parsed by this rule, and Get1's range is not passed to its parent.
					if (!(token.Type == TokenType.t1)) {
						tree.Errors.Add(new ParseError("Unexpected token '"+token.Text.Replace("\n","")+"' found. Expected " + TokenType.t1, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
						return;
					}
				// The N1_1 node and everything below it hang under Get1, and their range reaches
				// Get1 through ParseN1_1's own final update.
				ParseN1_1(branch);

    parent.Token.UpdateRange(branch.Token);
}

//--------------------------------------------------------------------------------
private void ParseN1_1(ParseNode parent)
// <N1_1> ::= (t1_1 <N1_2> | t1_2 <N1_3> | x1 <N1_1X>);
{
	    Token token;
	    ParseNode node;
    // In each N1_k rule, token t1_k steps one rung to N1_(k+1), token t1_(k+1) jumps two rungs to
    // N1_(k+2), and x1 moves to N1_kX. Every path leads to a higher rung, so the recursion only
    // climbs and cannot loop.
    ParseNode branch = parent.CreateNode(scanner.GetToken(TokenType.N1_1),"N1_1");
    parent.Nodes.Add(branch);

    // choice
    token = scanner.LookAhead(TokenType.t1_1,TokenType.t1_2,TokenType.x1);
    // Example: with tokens t1 x1 t1_2, Get1 scans t1; this switch peeks x1, scans it and calls
    // N1_1X; N1_1X peeks t1_2, scans it and calls N1_3, giving Get1 > N1_1 > N1_1X > N1_3. With t1
    // t1_1 t1_2, the same N1_3 is reached through an extra N1_2 level.
    switch (token.Type)
    {
        case TokenType.t1_1:
		{
				// check if there is a token for 't1_1'
				token=scanner.Scan(TokenType.t1_1);
					// As in each case below, the scanned token becomes a child node and widens
					// this branch's range before its type is checked.
					node = branch.CreateNode(token, token.ToString());
					branch.Token.UpdateRange(token);
					branch.Nodes.Add(node);
					// A mismatch here would mean Scan returned a different type than LookAhead
					// just reported. The early return skips both the child rule and the final
					// range update of the parent.
					if (!(token.Type == TokenType.t1_1)) {
						tree.Errors.Add(new ParseError("Unexpected token '"+token.Text.Replace("\n","")+"' found. Expected " + TokenType.t1_1, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
						return;
					}
				// If N1_2 records an error deep down, it only returns early itself; control comes
				// back here, breaks, and this method still widens its parent's range.
				ParseN1_2(branch);
            break;
		}
        case TokenType.t1_2:
		{
				// check if there is a token for 't1_2'
				token=scanner.Scan(TokenType.t1_2);
					node = branch.CreateNode(token, token.ToString());
					branch.Token.UpdateRange(token);
					branch.Nodes.Add(node);
					if (!(token.Type == TokenType.t1_2)) {
						tree.Errors.Add(new ParseError("Unexpected token '"+token.Text.Replace("\n","")+"' found. Expected " + TokenType.t1_2, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
						return;
					}
				ParseN1_3(branch);
            break;
		}
        case TokenType.x1:
		{
				// check if there is a token for 'x1'
				token=scanner.Scan(TokenType.x1);
					// Consuming x1 does not advance the ladder by itself; the rung is chosen by
					// the token that N1_1X reads next.
					node = branch.CreateNode(token, token.ToString());
					branch.Token.UpdateRange(token);
					branch.Nodes.Add(node);
					if (!(token.Type == TokenType.x1)) {
						tree.Errors.Add(new ParseError("Unexpected token '"+token.Text.Replace("\n","")+"' found. Expected " + TokenType.x1, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
						return;
					}
				// N1_1X is reached only after x1 has been consumed.
				ParseN1_1X(branch);
            break;
		}
        default:
            // None of the three expected tokens is next: nothing is consumed, and an empty N1_1
            // node is left in the tree with the error.
            tree.Errors.Add(new ParseError("Unexpected token '"+token.Text.Replace("\n","")+"' found.", ErrorLevel.NotLL1Rule, 0, token.StartPos, token.StartPos, token.Length));
            break;
    }

    // Runs after a completed case and after the default error, but not after a Scan mismatch,
    // which returned above.
    parent.Token.UpdateRange(branch.Token);
}
//--------------------------------------------------------------------------------
private void ParseN1_1X(ParseNode parent)
// <N1_1X> ::= (t1_2 <N1_3> | t1_1 <N1_2>);
{
	    Token token;
	    ParseNode node;
    // Offers the same two moves as N1_1 without x1, so two x1 tokens in a row are rejected: the
    // second one falls to the default case here as a NotLL1Rule error, is not consumed, and the
    // leftover input then reaches ParseStart's EOF check.
    ParseNode branch = parent.CreateNode(scanner.GetToken(TokenType.N1_1X),"N1_1X");
    parent.Nodes.Add(branch);

    // choice
    token = scanner.LookAhead(TokenType.t1_2,TokenType.t1_1);
    // The cases list t1_2 before t1_1, the reverse of N1_1, but each case keys on a distinct token
    // type, so the order does not change which path is taken.
    switch (token.Type)
    {
        case TokenType.t1_2:
		{
				// check if there is a token for 't1_2'
				token=scanner.Scan(TokenType.t1_2);
					node = branch.CreateNode(token, token.ToString());
					branch.Token.UpdateRange(token);
					branch.Nodes.Add(node);
					if (!(token.Type == TokenType.t1_2)) {
						tree.Errors.Add(new ParseError("Unexpected token '"+token.Text.Replace("\n","")+"' found. Expected " + TokenType.t1_2, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
						return;
					}
				ParseN1_3(branch);
            break;
		}
        // Taking t1_1 here is the one-rung step, the same result N1_1 gives for t1_1, with an
        // extra x1 and N1_1X level in the tree.
        case TokenType.t1_1:
		{
				// check if there is a token for 't1_1'
				token=scanner.Scan(TokenType.t1_1);
					node = branch.CreateNode(token, token.ToString());
					branch.Token.UpdateRange(token);
					branch.Nodes.Add(node);
					if (!(token.Type == TokenType.t1_1)) {
						tree.Errors.Add(new ParseError("Unexpected token '"+token.Text.Replace("\n","")+"' found. Expected " + TokenType.t1_1, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
						return;
					}
				ParseN1_2(branch);
            break;
		}
        default:
            // Reached when the token after x1 is neither t1_2 nor t1_1, including a second x1.
            tree.Errors.Add(new ParseError("Unexpected token '"+token.Text.Replace("\n","")+"' found.", ErrorLevel.NotLL1Rule, 0, token.StartPos, token.StartPos, token.Length));
            break;
    }

    // The range passed up covers x1's sibling tokens only through N1_1, which already holds x1;
    // this branch adds the tokens consumed from here on.
    parent.Token.UpdateRange(branch.Token);
}
//--------------------------------------------------------------------------------
private void ParseN1_2(ParseNode parent)
// <N1_2> ::= (t1_2 <N1_3> | t1_3 <N1_4> | x1 <N1_2X>);
{
	    Token token;
	    ParseNode node;
    // Same shape one rung up (k = 2): t1_2 steps to N1_3, t1_3 jumps to N1_4, and x1 goes to
    // N1_2X.
    ParseNode branch = parent.CreateNode(scanner.GetToken(TokenType.N1_2),"N1_2");
    parent.Nodes.Add(branch);

    // choice
    token = scanner.LookAhead(TokenType.t1_2,TokenType.t1_3,TokenType.x1);
    switch (token.Type)
    {
        // t1_2 can be met here and also in N1_1, where it jumps; in both places it leads to N1_3.
        case TokenType.t1_2:
		{
				// check if there is a token for 't1_2'
				token=scanner.Scan(TokenType.t1_2);
					node = branch.CreateNode(token, token.ToString());
					branch.Token.UpdateRange(token);
					branch.Nodes.Add(node);
					if (!(token.Type == TokenType.t1_2)) {
						tree.Errors.Add(new ParseError("Unexpected token '"+token.Text.Replace("\n","")+"' found. Expected " + TokenType.t1_2, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
						return;
					}
				ParseN1_3(branch);
            break;
		}
        case TokenType.t1_3:
		{
				// check if there is a token for 't1_3'
				token=scanner.Scan(TokenType.t1_3);
					node = branch.CreateNode(token, token.ToString());
					branch.Token.UpdateRange(token);
					branch.Nodes.Add(node);
					if (!(token.Type == TokenType.t1_3)) {
						tree.Errors.Add(new ParseError("Unexpected token '"+token.Text.Replace("\n","")+"' found. Expected " + TokenType.t1_3, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
						return;
					}
				ParseN1_4(branch);
            break;
		}
        case TokenType.x1:
		{
				// check if there is a token for 'x1'
				token=scanner.Scan(TokenType.x1);
					node = branch.CreateNode(token, token.ToString());
					branch.Token.UpdateRange(token);
					branch.Nodes.Add(node);
					if (!(token.Type == TokenType.x1)) {
						tree.Errors.Add(new ParseError("Unexpected token '"+token.Text.Replace("\n","")+"' found. Expected " + TokenType.x1, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
						return;
					}
				// As with N1_1X, only the token after x1 decides the rung; a second x1 is not
				// accepted there.
				ParseN1_2X(branch);
            break;
		}
        default:
            tree.Errors.Add(new ParseError("Unexpected token '"+token.Text.Replace("\n","")+"' found.", ErrorLevel.NotLL1Rule, 0, token.StartPos, token.StartPos, token.Length));
            break;
    }

    parent.Token.UpdateRange(branch.Token);
}
//--------------------------------------------------------------------------------
private void ParseN1_2X(ParseNode parent)
// <N1_2X> ::= (t1_3 <N1_4> | t1_2 <N1_3>);
{
	    Token token;
	    ParseNode node;
    // Mirrors N1_1X one rung up: the two N1_2 moves without x1, listed in reverse order.
    ParseNode branch = parent.CreateNode(scanner.GetToken(TokenType.N1_2X),"N1_2X");
    parent.Nodes.Add(branch);

    // choice
    token = scanner.LookAhead(TokenType.t1_3,TokenType.t1_2);
    // Example: after x1, t1_3 leads to N1_4 and t1_2 leads to N1_3; any other token, a second x1
    // included, is reported by the default case.
    switch (token.Type)
    {
        case TokenType.t1_3:
		{
				// check if there is a token for 't1_3'
				token=scanner.Scan(TokenType.t1_3);
					node = branch.CreateNode(token, token.ToString());
					branch.Token.UpdateRange(token);
					branch.Nodes.Add(node);
					if (!(token.Type == TokenType.t1_3)) {
						tree.Errors.Add(new ParseError("Unexpected token '"+token.Text.Replace("\n","")+"' found. Expected " + TokenType.t1_3, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
						return;
					}
				ParseN1_4(branch);
            break;
		}
        case TokenType.t1_2:
		{
				// check if there is a token for 't1_2'
				token=scanner.Scan(TokenType.t1_2);
					node = branch.CreateNode(token, token.ToString());
					branch.Token.UpdateRange(token);
					branch.Nodes.Add(node);
					if (!(token.Type == TokenType.t1_2)) {
						tree.Errors.Add(new ParseError("Unexpected token '"+token.Text.Replace("\n","")+"' found. Expected " + TokenType.t1_2, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
						return;
					}
				ParseN1_3(branch);
            break;
		}
        default:
            tree.Errors.Add(new ParseError("Unexpected token '"+token.Text.Replace("\n","")+"' found.", ErrorLevel.NotLL1Rule, 0, token.StartPos, token.StartPos, token.Length));
            break;
    }

    parent.Token.UpdateRange(branch.Token);
}
//--------------------------------------------------------------------------------
private void ParseN1_3(ParseNode parent)
// <N1_3> :: = (t1_3 <N1_4> | t1_4 <N1_5> | x1 <N1_3X>);
{
	    Token token;
	    ParseNode node;
    // Rung k = 3: t1_3 steps to N1_4, t1_4 jumps to N1_5, and x1 goes to N1_3X.
    ParseNode branch = parent.CreateNode(scanner.GetToken(TokenType.N1_3),"N1_3");
    parent.Nodes.Add(branch);

    // choice
    token = scanner.LookAhead(TokenType.t1_3,TokenType.t1_4,TokenType.x1);
    switch (token.Type)
    {
        case TokenType.t1_3:
		{
				// check if there is a token for 't1_3'
				token=scanner.Scan(TokenType.t1_3);
					node = branch.CreateNode(token, token.ToString());
					branch.Token.UpdateRange(token);
					branch.Nodes.Add(node);
					if (!(token.Type == TokenType.t1_3)) {
						tree.Errors.Add(new ParseError("Unexpected token '"+token.Text.Replace("\n","")+"' found. Expected " + TokenType.t1_3, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
						return;
					}
				ParseN1_4(branch);
            break;
		}
        case TokenType.t1_4:
		{
				// check if there is a token for 't1_4'
				token=scanner.Scan(TokenType.t1_4);
					node = branch.CreateNode(token, token.ToString());
					branch.Token.UpdateRange(token);
					branch.Nodes.Add(node);
					if (!(token.Type == TokenType.t1_4)) {
						tree.Errors.Add(new ParseError("Unexpected token '"+token.Text.Replace("\n","")+"' found. Expected " + TokenType.t1_4, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
						return;
					}
				ParseN1_5(branch);
            break;
		}
        case TokenType.x1:
		{
				// check if there is a token for 'x1'
				token=scanner.Scan(TokenType.x1);
					node = branch.CreateNode(token, token.ToString());
					branch.Token.UpdateRange(token);
					branch.Nodes.Add(node);
					if (!(token.Type == TokenType.x1)) {
						tree.Errors.Add(new ParseError("Unexpected token '"+token.Text.Replace("\n","")+"' found. Expected " + TokenType.x1, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
						return;
					}
				// Reaching this call means x1 was consumed at rung 3; N1_3X then takes only t1_4
				// or t1_3.
				ParseN1_3X(branch);
            break;
		}
        default:
            tree.Errors.Add(new ParseError("Unexpected token '"+token.Text.Replace("\n","")+"' found.", ErrorLevel.NotLL1Rule, 0, token.StartPos, token.StartPos, token.Length));
            break;
    }

    parent.Token.UpdateRange(branch.Token);
}
//--------------------------------------------------------------------------------
private void ParseN1_3X(ParseNode parent)
// <N1_3X> ::= (t1_4 <N1_5> | t1_3 <N1_4>);
{
	    Token token;
	    ParseNode node;
    // Mirrors N1_2X one rung up: t1_4 jumps to N1_5 and t1_3 steps to N1_4, with no x1 case.
    ParseNode branch = parent.CreateNode(scanner.GetToken(TokenType.N1_3X),"N1_3X");
    parent.Nodes.Add(branch);

    // choice
    token = scanner.LookAhead(TokenType.t1_4,TokenType.t1_3);
    switch (token.Type)
    {
        case TokenType.t1_4:
		{
				// check if there is a token for 't1_4'
				token=scanner.Scan(TokenType.t1_4);
					node = branch.CreateNode(token, token.ToString());
					branch.Token.UpdateRange(token);
					branch.Nodes.Add(node);
					if (!(token.Type == TokenType.t1_4)) {
						tree.Errors.Add(new ParseError("Unexpected token '"+token.Text.Replace("\n","")+"' found. Expected " + TokenType.t1_4, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
						return;
					}
				ParseN1_5(branch);
            break;
		}
        case TokenType.t1_3:
		{
				// check if there is a token for 't1_3'
				token=scanner.Scan(TokenType.t1_3);
					node = branch.CreateNode(token, token.ToString());
					branch.Token.UpdateRange(token);
					branch.Nodes.Add(node);
					if (!(token.Type == TokenType.t1_3)) {
						tree.Errors.Add(new ParseError("Unexpected token '"+token.Text.Replace("\n","")+"' found. Expected " + TokenType.t1_3, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
						return;
					}
				ParseN1_4(branch);
            break;
		}
        default:
            tree.Errors.Add(new ParseError("Unexpected token '"+token.Text.Replace("\n","")+"' found.", ErrorLevel.NotLL1Rule, 0, token.StartPos, token.StartPos, token.Length));
            break;
    }

    parent.Token.UpdateRange(branch.Token);
}
//--------------------------------------------------------------------------------
private void ParseN1_4(ParseNode parent)
// <N1_4> ::= (t1_4 <N1_5> | t1_5 <N1_6> | x1 <N1_4X>);
{
	    Token token;
	    ParseNode node;
    // Rung k = 4: t1_4 steps to N1_5, t1_5 jumps to N1_6, and x1 goes to N1_4X.
    ParseNode branch = parent.CreateNode(scanner.GetToken(TokenType.N1_4),"N1_4");
    parent.Nodes.Add(branch);

    // choice
    token = scanner.LookAhead(TokenType.t1_4,TokenType.t1_5,TokenType.x1);
    switch (token.Type)
    {
        case TokenType.t1_4:
		{
				// check if there is a token for 't1_4'
				token=scanner.Scan(TokenType.t1_4);
					node = branch.CreateNode(token, token.ToString());
					branch.Token.UpdateRange(token);
					branch.Nodes.Add(node);
					if (!(token.Type == TokenType.t1_4)) {
						tree.Errors.Add(new ParseError("Unexpected token '"+token.Text.Replace("\n","")+"' found. Expected " + TokenType.t1_4, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
						return;
					}
				ParseN1_5(branch);
            break;
		}
        case TokenType.t1_5:
		{
				// check if there is a token for 't1_5'
				token=scanner.Scan(TokenType.t1_5);
					node = branch.CreateNode(token, token.ToString());
					branch.Token.UpdateRange(token);
					branch.Nodes.Add(node);
					if (!(token.Type == TokenType.t1_5)) {
						tree.Errors.Add(new ParseError("Unexpected token '"+token.Text.Replace("\n","")+"' found. Expected " + TokenType.t1_5, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
						return;
					}
				ParseN1_6(branch);
            break;
		}
        case TokenType.x1:
		{
				// check if there is a token for 'x1'
				token=scanner.Scan(TokenType.x1);
					node = branch.CreateNode(token, token.ToString());
					branch.Token.UpdateRange(token);
					branch.Nodes.Add(node);
					if (!(token.Type == TokenType.x1)) {
						tree.Errors.Add(new ParseError("Unexpected token '"+token.Text.Replace("\n","")+"' found. Expected " + TokenType.x1, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
						return;
					}
				// The x1 node is already a child of this N1_4 branch, so N1_4X and its subtree
				// appear beside it, not under it.
				ParseN1_4X(branch);
            break;
		}
        default:
            tree.Errors.Add(new ParseError("Unexpected token '"+token.Text.Replace("\n","")+"' found.", ErrorLevel.NotLL1Rule, 0, token.StartPos, token.StartPos, token.Length));
            break;
    }

    parent.Token.UpdateRange(branch.Token);
}
//--------------------------------------------------------------------------------
private void ParseN1_4X(ParseNode parent)
// <N1_4X> ::= (t1_5 <N1_6> | t1_4 <N1_5>);
{
	    Token token;
	    ParseNode node;
    // Mirrors N1_3X one rung up: t1_5 jumps to N1_6 and t1_4 steps to N1_5.
    ParseNode branch = parent.CreateNode(scanner.GetToken(TokenType.N1_4X),"N1_4X");
    parent.Nodes.Add(branch);

    // choice
    token = scanner.LookAhead(TokenType.t1_5,TokenType.t1_4);
    switch (token.Type)
    {
        case TokenType.t1_5:
		{
				// check if there is a token for 't1_5'
				token=scanner.Scan(TokenType.t1_5);
					node = branch.CreateNode(token, token.ToString());
					branch.Token.UpdateRange(token);
					branch.Nodes.Add(node);
					if (!(token.Type == TokenType.t1_5)) {
						tree.Errors.Add(new ParseError("Unexpected token '"+token.Text.Replace("\n","")+"' found. Expected " + TokenType.t1_5, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
						return;
					}
				ParseN1_6(branch);
            break;
		}
        case TokenType.t1_4:
		{
				// check if there is a token for 't1_4'
				token=scanner.Scan(TokenType.t1_4);
					node = branch.CreateNode(token, token.ToString());
					branch.Token.UpdateRange(token);
					branch.Nodes.Add(node);
					if (!(token.Type == TokenType.t1_4)) {
						tree.Errors.Add(new ParseError("Unexpected token '"+token.Text.Replace("\n","")+"' found. Expected " + TokenType.t1_4, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
						return;
					}
				ParseN1_5(branch);
            break;
		}
        default:
            tree.Errors.Add(new ParseError("Unexpected token '"+token.Text.Replace("\n","")+"' found.", ErrorLevel.NotLL1Rule, 0, token.StartPos, token.StartPos, token.Length));
            break;
    }

    parent.Token.UpdateRange(branch.Token);
}
//--------------------------------------------------------------------------------
private void ParseN1_5(ParseNode parent)
// <N1_5> ::= (t1_5 <N1_6> | t1_6 <N1_7> | x1 <N1_5X>);
{
	    Token token;
	    ParseNode node;
    // Rung k = 5: t1_5 steps to N1_6, t1_6 jumps to N1_7, and x1 goes to N1_5X.
    ParseNode branch = parent.CreateNode(scanner.GetToken(TokenType.N1_5),"N1_5");
    parent.Nodes.Add(branch);

    // choice
    token = scanner.LookAhead(TokenType.t1_5,TokenType.t1_6,TokenType.x1);
    switch (token.Type)
    {
        case TokenType.t1_5:
		{
				// check if there is a token for 't1_5'
				token=scanner.Scan(TokenType.t1_5);
					node = branch.CreateNode(token, token.ToString());
					branch.Token.UpdateRange(token);
					branch.Nodes.Add(node);
					if (!(token.Type == TokenType.t1_5)) {
						tree.Errors.Add(new ParseError("Unexpected token '"+token.Text.Replace("\n","")+"' found. Expected " + TokenType.t1_5, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
						return;
					}
				ParseN1_6(branch);
            break;
		}
        case TokenType.t1_6:
		{
				// check if there is a token for 't1_6'
				token=scanner.Scan(TokenType.t1_6);
					node = branch.CreateNode(token, token.ToString());
					branch.Token.UpdateRange(token);
					branch.Nodes.Add(node);
					if (!(token.Type == TokenType.t1_6)) {
						tree.Errors.Add(new ParseError("Unexpected token '"+token.Text.Replace("\n","")+"' found. Expected " + TokenType.t1_6, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
						return;
					}
				// Example: with t1_6 next at rung 5, rung 6 is skipped and the ladder goes
				// straight to N1_7.
				ParseN1_7(branch);
            break;
		}
        case TokenType.x1:
		{
				// check if there is a token for 'x1'
				token=scanner.Scan(TokenType.x1);
					node = branch.CreateNode(token, token.ToString());
					branch.Token.UpdateRange(token);
					branch.Nodes.Add(node);
					if (!(token.Type == TokenType.x1)) {
						tree.Errors.Add(new ParseError("Unexpected token '"+token.Text.Replace("\n","")+"' found. Expected " + TokenType.x1, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
						return;
					}
				ParseN1_5X(branch);
            break;
		}
        default:
            tree.Errors.Add(new ParseError("Unexpected token '"+token.Text.Replace("\n","")+"' found.", ErrorLevel.NotLL1Rule, 0, token.StartPos, token.StartPos, token.Length));
            break;
    }

    parent.Token.UpdateRange(branch.Token);
}
//--------------------------------------------------------------------------------
private void ParseN1_5X(ParseNode parent)
// <N1_5X> ::= (t1_6 <N1_7> | t1_5 <N1_6>);
{
	    Token token;
	    ParseNode node;
    // Mirrors N1_4X one rung up: t1_6 jumps to N1_7 and t1_5 steps to N1_6.
    ParseNode branch = parent.CreateNode(scanner.GetToken(TokenType.N1_5X),"N1_5X");
    parent.Nodes.Add(branch);

    // choice
    token = scanner.LookAhead(TokenType.t1_6,TokenType.t1_5);
    switch (token.Type)
    {
        case TokenType.t1_6:
		{
				// check if there is a token for 't1_6'
				token=scanner.Scan(TokenType.t1_6);
					node = branch.CreateNode(token, token.ToString());
					branch.Token.UpdateRange(token);
					branch.Nodes.Add(node);
					if (!(token.Type == TokenType.t1_6)) {
						tree.Errors.Add(new ParseError("Unexpected token '"+token.Text.Replace("\n","")+"' found. Expected " + TokenType.t1_6, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
						return;
					}
				ParseN1_7(branch);
            break;
		}
        case TokenType.t1_5:
		{
				// check if there is a token for 't1_5'
				token=scanner.Scan(TokenType.t1_5);
					node = branch.CreateNode(token, token.ToString());
					branch.Token.UpdateRange(token);
					branch.Nodes.Add(node);
					if (!(token.Type == TokenType.t1_5)) {
						tree.Errors.Add(new ParseError("Unexpected token '"+token.Text.Replace("\n","")+"' found. Expected " + TokenType.t1_5, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
						return;
					}
				ParseN1_6(branch);
            break;
		}
        default:
            tree.Errors.Add(new ParseError("Unexpected token '"+token.Text.Replace("\n","")+"' found.", ErrorLevel.NotLL1Rule, 0, token.StartPos, token.StartPos, token.Length));
            break;
    }

    parent.Token.UpdateRange(branch.Token);
}
//--------------------------------------------------------------------------------
private void ParseN1_6(ParseNode parent)
// <N1_6> ::= (t1_6 <N1_7> | t1_7 <N1_8> | x1 <N1_6X>);
{
	    Token token;
	    ParseNode node;
    // Rung k = 6: t1_6 steps to N1_7, t1_7 jumps to N1_8, and x1 goes to N1_6X.
    ParseNode branch = parent.CreateNode(scanner.GetToken(TokenType.N1_6),"N1_6");
    parent.Nodes.Add(branch);

    // choice
    token = scanner.LookAhead(TokenType.t1_6,TokenType.t1_7,TokenType.x1);
    switch (token.Type)
    {
        case TokenType.t1_6:
		{
				// check if there is a token for 't1_6'
				token=scanner.Scan(TokenType.t1_6);
					node = branch.CreateNode(token, token.ToString());
					branch.Token.UpdateRange(token);
					branch.Nodes.Add(node);
					if (!(token.Type == TokenType.t1_6)) {
						tree.Errors.Add(new ParseError("Unexpected token '"+token.Text.Replace("\n","")+"' found. Expected " + TokenType.t1_6, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
						return;
					}
				ParseN1_7(branch);
            break;
		}
        case TokenType.t1_7:
		{
				// check if there is a token for 't1_7'
				token=scanner.Scan(TokenType.t1_7);
					node = branch.CreateNode(token, token.ToString());
					branch.Token.UpdateRange(token);
					branch.Nodes.Add(node);
					if (!(token.Type == TokenType.t1_7)) {
						tree.Errors.Add(new ParseError("Unexpected token '"+token.Text.Replace("\n","")+"' found. Expected " + TokenType.t1_7, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
						return;
					}
				// t1_7 jumps two rungs here, so the N1_8 node hangs directly under N1_6.
				ParseN1_8(branch);
            break;
		}
        case TokenType.x1:
		{
				// check if there is a token for 'x1'
				token=scanner.Scan(TokenType.x1);
					node = branch.CreateNode(token, token.ToString());
					branch.Token.UpdateRange(token);
					branch.Nodes.Add(node);
					if (!(token.Type == TokenType.x1)) {
						tree.Errors.Add(new ParseError("Unexpected token '"+token.Text.Replace("\n","")+"' found. Expected " + TokenType.x1, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
						return;
					}
				ParseN1_6X(branch);
            break;
		}
        default:
            tree.Errors.Add(new ParseError("Unexpected token '"+token.Text.Replace("\n","")+"' found.", ErrorLevel.NotLL1Rule, 0, token.StartPos, token.StartPos, token.Length));
            break;
    }

    parent.Token.UpdateRange(branch.Token);
}
//--------------------------------------------------------------------------------
private void ParseN1_6X(ParseNode parent)
// <N1_6X> ::= (t1_7 <N1_8> | t1_6 <N1_7>);
{
	    Token token;
	    ParseNode node;
    // Mirrors N1_5X one rung up: t1_7 jumps to N1_8 and t1_6 steps to N1_7, with no x1 case.
    ParseNode branch = parent.CreateNode(scanner.GetToken(TokenType.N1_6X),"N1_6X");
    parent.Nodes.Add(branch);

    // choice
    token = scanner.LookAhead(TokenType.t1_7,TokenType.t1_6);
    switch (token.Type)
    {
        case TokenType.t1_7:
		{
				// check if there is a token for 't1_7'
				token=scanner.Scan(TokenType.t1_7);
					node = branch.CreateNode(token, token.ToString());
					branch.Token.UpdateRange(token);
					branch.Nodes.Add(node);
					if (!(token.Type == TokenType.t1_7)) {
						tree.Errors.Add(new ParseError("Unexpected token '"+token.Text.Replace("\n","")+"' found. Expected " + TokenType.t1_7, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
						return;
					}
				ParseN1_8(branch);
            break;
		}
        case TokenType.t1_6:
		{
				// check if there is a token for 't1_6'
				token=scanner.Scan(TokenType.t1_6);
					node = branch.CreateNode(token, token.ToString());
					branch.Token.UpdateRange(token);
					branch.Nodes.Add(node);
					if (!(token.Type == TokenType.t1_6)) {
						tree.Errors.Add(new ParseError("Unexpected token '"+token.Text.Replace("\n","")+"' found. Expected " + TokenType.t1_6, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
						return;
					}
				// This is the one-rung step from rung 6 after x1, the same target N1_6 reaches for
				// t1_6 without x1.
				ParseN1_7(branch);
            break;
		}
        default:
            tree.Errors.Add(new ParseError("Unexpected token '"+token.Text.Replace("\n","")+"' found.", ErrorLevel.NotLL1Rule, 0, token.StartPos, token.StartPos, token.Length));
            break;
    }

    // As in every rule method here, the widened range reaches the parent only when this method
    // does not return early after a Scan mismatch.
    parent.Token.UpdateRange(branch.Token);
}
    }
}
