using System;

namespace TinyPG
{
    public partial class Parser
    {
        //   N2_9X2 : eof | x2 ;
        private void ParseN2_9X2(ParseNode parent)
        { 
            // Rule N2_9X2 picks between end of input and x2 from one token of lookahead. Its node
            // is linked to the parent before anything is scanned, so the node stays in the tree
            // even when this rule fails.
            Token token;
            ParseNode node;
            
            // create node and initialize it with the current token    
            ParseNode n = parent.CreateNode(scanner.GetToken(TokenType.N2_9X2), "N2_9X2");
            // link node to the parent node
            parent.Nodes.Add(n);
        
			// Only the tokens that can start an alternative are offered to the lookahead. Any
			// other result goes to the default branch and is not consumed.
			token = scanner.LookAhead(TokenType.eof, TokenType.x2);
			switch(token.Type)
			{
			// N2_9X2 : eof {...}  
			case TokenType.eof:
				// Scan is asked for the same type the lookahead matched, and the check below
				// compares against that type again.
				token = scanner.Scan(TokenType.eof); // let the scanner move on to the next token
 				node = n.CreateNode(token, token.ToString()); // create nody for this token
				n.Token.UpdateRange(token); // expand the range of the token to this token	
				n.Nodes.Add(node); // add token node to current node ( we use node instead of n because we want to include this node into the parsetree)
				// The token node is attached and the range is widened before this check. An
				// unexpected token therefore still shows up as a child of this node and inside its
				// range.
				if(!(token.Type==TokenType.eof))
				{
					// Newlines are removed from the token text so the message stays on one line.
					// The offending token's start position and length locate the error in the
					// input.
					tree.Errors.Add(new ParseError("Unexpected token '" + token.Text.Replace("\n","") + "' found. Expected " + TokenType.eof, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
					// Returning here skips the final range update, so the parent's range does not
					// grow to cover this node.
					return;
				}
				break;

			// N2_9X2 : x2 {...}  
			case TokenType.x2:
				token = scanner.Scan(TokenType.x2); // let the scanner move on to the next token
 				node = n.CreateNode(token, token.ToString()); // create nody for this token
				n.Token.UpdateRange(token); // expand the range of the token to this token	
				n.Nodes.Add(node); // add token node to current node ( we use node instead of n because we want to include this node into the parsetree)
				if(!(token.Type==TokenType.x2))
				{
					tree.Errors.Add(new ParseError("Unexpected token '" + token.Text.Replace("\n","") + "' found. Expected " + TokenType.x2, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
					return;
				}
				break;

				default:
					// This error has a different code from the per-token errors and names no
					// expected token, because no alternative matched at all. Nothing is scanned,
					// so the offending token is left in the input.
					tree.Errors.Add(new ParseError("Unexpected token '" + token.Text.Replace("\n","") + "' found.", ErrorLevel.NotLL1Rule, 0, token.StartPos, token.StartPos, token.Length));
				// Unlike the per-token errors, this branch does not return. The parent is still
				// widened, using this node's range as GetToken first set it.
				break;
			} 
			// This line runs only after a successful alternative or after the default branch. It
			// has to come after the children were added, so that the parent covers their whole
			// span.
			parent.Token.UpdateRange(n.Token); // expand the range of the token to this token	
		}
        
        //   Get3 : t3 N3_1 ;
        private void ParseGet3(ParseNode parent)
        { 
            // Get3 has a single alternative, so there is no lookahead and t3 is scanned directly.
            // N3_1 is parsed only when t3 matched.
            Token token;
            ParseNode node;
            
            // create node and initialize it with the current token    
            ParseNode n = parent.CreateNode(scanner.GetToken(TokenType.Get3), "Get3");
            // link node to the parent node
            parent.Nodes.Add(n);
        
					token = scanner.Scan(TokenType.t3); // let the scanner move on to the next token
 				node = n.CreateNode(token, token.ToString()); // create nody for this token
				n.Token.UpdateRange(token); // expand the range of the token to this token	
				n.Nodes.Add(node); // add token node to current node ( we use node instead of n because we want to include this node into the parsetree)
				// On a mismatch no N3_1 node is created and the parent's range is left unchanged.
				if(!(token.Type==TokenType.t3))
					tree.Errors.Add(new ParseError("Unexpected token '" + token.Text.Replace("\n","") + "' found. Expected " + TokenType.t3, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
				else 
				{
					ParseN3_1(n);
					// This sits inside the else branch, so the parent is widened only when t3
					// matched.
					parent.Token.UpdateRange(n.Token); // expand the range of the token to this token	
				}
		}
        
        //   N3_1 : t3_1 N3_2 | t3_2 N3_3 | x3 N3_1X ;
        private void ParseN3_1(ParseNode parent)
        { 
            // N3_1 is the start of the t3 chain. Each level k accepts t3_k then N3_(k+1), or
            // t3_(k+1) then N3_(k+2), or x3 then N3_kX. Each call consumes one token before it
            // recurses, so nesting depth grows with the input. Example: t3 x3 t3_2 t3_3 gives
            // Get3, then N3_1, then N3_1X, then N3_3, then N3_4.
            Token token;
            ParseNode node;
            
            // create node and initialize it with the current token    
            ParseNode n = parent.CreateNode(scanner.GetToken(TokenType.N3_1), "N3_1");
            // link node to the parent node
            parent.Nodes.Add(n);
        
			// x3 is the one lookahead token shared by every N3_k rule. It leads to the matching X
			// rule instead of moving up a level.
			token = scanner.LookAhead(TokenType.t3_1, TokenType.t3_2, TokenType.x3);
			switch(token.Type)
			{
			// N3_1 : t3_1 N3_2 {...}  
			case TokenType.t3_1:
				token = scanner.Scan(TokenType.t3_1); // let the scanner move on to the next token
 				node = n.CreateNode(token, token.ToString()); // create nody for this token
				n.Token.UpdateRange(token); // expand the range of the token to this token	
				n.Nodes.Add(node); // add token node to current node ( we use node instead of n because we want to include this node into the parsetree)
				if(!(token.Type==TokenType.t3_1))
				{
					tree.Errors.Add(new ParseError("Unexpected token '" + token.Text.Replace("\n","") + "' found. Expected " + TokenType.t3_1, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
					return;
				}
				// The child is reached only after t3_1 matched. If the child records an error,
				// only the child returns early. This method still breaks out and widens its own
				// parent, so a deep error skips widening only at the level where it occurs.
				ParseN3_2(n);
				break;

			// N3_1 : t3_2 N3_3 {...}  
			case TokenType.t3_2:
				token = scanner.Scan(TokenType.t3_2); // let the scanner move on to the next token
 				node = n.CreateNode(token, token.ToString()); // create nody for this token
				n.Token.UpdateRange(token); // expand the range of the token to this token	
				n.Nodes.Add(node); // add token node to current node ( we use node instead of n because we want to include this node into the parsetree)
				if(!(token.Type==TokenType.t3_2))
				{
					tree.Errors.Add(new ParseError("Unexpected token '" + token.Text.Replace("\n","") + "' found. Expected " + TokenType.t3_2, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
					return;
				}
				// t3_2 skips one level, going straight to N3_3 rather than N3_2.
				ParseN3_3(n);
				break;

			// N3_1 : x3 N3_1X {...}  
			case TokenType.x3:
				token = scanner.Scan(TokenType.x3); // let the scanner move on to the next token
 				node = n.CreateNode(token, token.ToString()); // create nody for this token
				n.Token.UpdateRange(token); // expand the range of the token to this token	
				n.Nodes.Add(node); // add token node to current node ( we use node instead of n because we want to include this node into the parsetree)
				if(!(token.Type==TokenType.x3))
				{
					tree.Errors.Add(new ParseError("Unexpected token '" + token.Text.Replace("\n","") + "' found. Expected " + TokenType.x3, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
					return;
				}
				// After x3 the X rule must consume one of the two normal continuations. x3 is not
				// among its alternatives, so x3 cannot repeat at the same level.
				ParseN3_1X(n);
				break;

				default:
					tree.Errors.Add(new ParseError("Unexpected token '" + token.Text.Replace("\n","") + "' found.", ErrorLevel.NotLL1Rule, 0, token.StartPos, token.StartPos, token.Length));
				break;
			} 
			// This widens the parent with everything scanned beneath this node, including the
			// spans of nested children that completed.
			parent.Token.UpdateRange(n.Token); // expand the range of the token to this token	
		}
        
        //   N3_1X : t3_2 N3_3 | t3_1 N3_2 ;
        private void ParseN3_1X(ParseNode parent)
        { 
            // N3_1X follows an x3 and offers the same two continuations as N3_1, without x3. The
            // switch lists them in reverse order, which has no effect because cases match by
            // value.
            Token token;
            ParseNode node;
            
            // create node and initialize it with the current token    
            ParseNode n = parent.CreateNode(scanner.GetToken(TokenType.N3_1X), "N3_1X");
            // link node to the parent node
            parent.Nodes.Add(n);
        
			// Anything other than t3_2 or t3_1 here, including a second x3, reaches the default
			// branch.
			token = scanner.LookAhead(TokenType.t3_2, TokenType.t3_1);
			switch(token.Type)
			{
			// N3_1X : t3_2 N3_3 {...}  
			case TokenType.t3_2:
				token = scanner.Scan(TokenType.t3_2); // let the scanner move on to the next token
 				node = n.CreateNode(token, token.ToString()); // create nody for this token
				n.Token.UpdateRange(token); // expand the range of the token to this token	
				n.Nodes.Add(node); // add token node to current node ( we use node instead of n because we want to include this node into the parsetree)
				if(!(token.Type==TokenType.t3_2))
				{
					tree.Errors.Add(new ParseError("Unexpected token '" + token.Text.Replace("\n","") + "' found. Expected " + TokenType.t3_2, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
					return;
				}
				ParseN3_3(n);
				break;

			// N3_1X : t3_1 N3_2 {...}  
			case TokenType.t3_1:
				token = scanner.Scan(TokenType.t3_1); // let the scanner move on to the next token
 				node = n.CreateNode(token, token.ToString()); // create nody for this token
				n.Token.UpdateRange(token); // expand the range of the token to this token	
				n.Nodes.Add(node); // add token node to current node ( we use node instead of n because we want to include this node into the parsetree)
				if(!(token.Type==TokenType.t3_1))
				{
					tree.Errors.Add(new ParseError("Unexpected token '" + token.Text.Replace("\n","") + "' found. Expected " + TokenType.t3_1, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
					return;
				}
				ParseN3_2(n);
				break;

				default:
					tree.Errors.Add(new ParseError("Unexpected token '" + token.Text.Replace("\n","") + "' found.", ErrorLevel.NotLL1Rule, 0, token.StartPos, token.StartPos, token.Length));
				break;
			} 
			// This is reached after either alternative or the default error, but not after a
			// per-token error in this method.
			parent.Token.UpdateRange(n.Token); // expand the range of the token to this token	
		}
        
        //   N3_2 : t3_2 N3_3 | t3_3 N3_4 | x3 N3_2X ;
        private void ParseN3_2(ParseNode parent)
        { 
            // N3_2 is the same pattern one level up: t3_2 leads to N3_3, t3_3 to N3_4, and x3 to
            // N3_2X.
            Token token;
            ParseNode node;
            
            // create node and initialize it with the current token    
            ParseNode n = parent.CreateNode(scanner.GetToken(TokenType.N3_2), "N3_2");
            // link node to the parent node
            parent.Nodes.Add(n);
        
			// Tokens from lower levels, such as t3_1, are not offered here. They fall to the
			// default error.
			token = scanner.LookAhead(TokenType.t3_2, TokenType.t3_3, TokenType.x3);
			switch(token.Type)
			{
			// N3_2 : t3_2 N3_3 {...}  
			case TokenType.t3_2:
				token = scanner.Scan(TokenType.t3_2); // let the scanner move on to the next token
 				node = n.CreateNode(token, token.ToString()); // create nody for this token
				n.Token.UpdateRange(token); // expand the range of the token to this token	
				n.Nodes.Add(node); // add token node to current node ( we use node instead of n because we want to include this node into the parsetree)
				if(!(token.Type==TokenType.t3_2))
				{
					tree.Errors.Add(new ParseError("Unexpected token '" + token.Text.Replace("\n","") + "' found. Expected " + TokenType.t3_2, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
					return;
				}
				ParseN3_3(n);
				break;

			// N3_2 : t3_3 N3_4 {...}  
			case TokenType.t3_3:
				token = scanner.Scan(TokenType.t3_3); // let the scanner move on to the next token
 				node = n.CreateNode(token, token.ToString()); // create nody for this token
				n.Token.UpdateRange(token); // expand the range of the token to this token	
				n.Nodes.Add(node); // add token node to current node ( we use node instead of n because we want to include this node into the parsetree)
				if(!(token.Type==TokenType.t3_3))
				{
					tree.Errors.Add(new ParseError("Unexpected token '" + token.Text.Replace("\n","") + "' found. Expected " + TokenType.t3_3, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
					return;
				}
				ParseN3_4(n);
				break;

			// N3_2 : x3 N3_2X {...}  
			case TokenType.x3:
				token = scanner.Scan(TokenType.x3); // let the scanner move on to the next token
 				node = n.CreateNode(token, token.ToString()); // create nody for this token
				n.Token.UpdateRange(token); // expand the range of the token to this token	
				n.Nodes.Add(node); // add token node to current node ( we use node instead of n because we want to include this node into the parsetree)
				if(!(token.Type==TokenType.x3))
				{
					tree.Errors.Add(new ParseError("Unexpected token '" + token.Text.Replace("\n","") + "' found. Expected " + TokenType.x3, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
					return;
				}
				ParseN3_2X(n);
				break;

				default:
					tree.Errors.Add(new ParseError("Unexpected token '" + token.Text.Replace("\n","") + "' found.", ErrorLevel.NotLL1Rule, 0, token.StartPos, token.StartPos, token.Length));
				break;
			} 
			// Child ranges are already folded into n.Token at this point, so the parent gets the
			// full span.
			parent.Token.UpdateRange(n.Token); // expand the range of the token to this token	
		}
        
        //   N3_2X : t3_3 N3_4 | t3_2 N3_3 ;
        private void ParseN3_2X(ParseNode parent)
        { 
            // N3_2X follows an x3 inside N3_2 and accepts t3_3 then N3_4, or t3_2 then N3_3.
            Token token;
            ParseNode node;
            
            // create node and initialize it with the current token    
            ParseNode n = parent.CreateNode(scanner.GetToken(TokenType.N3_2X), "N3_2X");
            // link node to the parent node
            parent.Nodes.Add(n);
        
			// The argument order here differs from the case order below. The switch depends only
			// on the returned type.
			token = scanner.LookAhead(TokenType.t3_3, TokenType.t3_2);
			switch(token.Type)
			{
			// N3_2X : t3_2 N3_3 {...}  
			case TokenType.t3_2:
				token = scanner.Scan(TokenType.t3_2); // let the scanner move on to the next token
 				node = n.CreateNode(token, token.ToString()); // create nody for this token
				n.Token.UpdateRange(token); // expand the range of the token to this token	
				n.Nodes.Add(node); // add token node to current node ( we use node instead of n because we want to include this node into the parsetree)
				if(!(token.Type==TokenType.t3_2))
				{
					tree.Errors.Add(new ParseError("Unexpected token '" + token.Text.Replace("\n","") + "' found. Expected " + TokenType.t3_2, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
					return;
				}
				ParseN3_3(n);
				break;

			// N3_2X : t3_3 N3_4 {...}  
			case TokenType.t3_3:
				token = scanner.Scan(TokenType.t3_3); // let the scanner move on to the next token
 				node = n.CreateNode(token, token.ToString()); // create nody for this token
				n.Token.UpdateRange(token); // expand the range of the token to this token	
				n.Nodes.Add(node); // add token node to current node ( we use node instead of n because we want to include this node into the parsetree)
				if(!(token.Type==TokenType.t3_3))
				{
					tree.Errors.Add(new ParseError("Unexpected token '" + token.Text.Replace("\n","") + "' found. Expected " + TokenType.t3_3, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
					return;
				}
				ParseN3_4(n);
				break;

				default:
					tree.Errors.Add(new ParseError("Unexpected token '" + token.Text.Replace("\n","") + "' found.", ErrorLevel.NotLL1Rule, 0, token.StartPos, token.StartPos, token.Length));
				break;
			} 
			// This widens the parent unless a per-token error returned early above.
			parent.Token.UpdateRange(n.Token); // expand the range of the token to this token	
		}
        
        //   N3_3 : t3_3 N3_4 | t3_4 N3_5 | x3 N3_3X ;
        private void ParseN3_3(ParseNode parent)
        { 
            // N3_3: t3_3 leads to N3_4, t3_4 to N3_5, and x3 to N3_3X.
            Token token;
            ParseNode node;
            
            // create node and initialize it with the current token    
            ParseNode n = parent.CreateNode(scanner.GetToken(TokenType.N3_3), "N3_3");
            // link node to the parent node
            parent.Nodes.Add(n);
        
			// Only these three types select an alternative. Everything else reaches the default
			// branch without being scanned.
			token = scanner.LookAhead(TokenType.t3_3, TokenType.t3_4, TokenType.x3);
			switch(token.Type)
			{
			// N3_3 : t3_3 N3_4 {...}  
			case TokenType.t3_3:
				token = scanner.Scan(TokenType.t3_3); // let the scanner move on to the next token
 				node = n.CreateNode(token, token.ToString()); // create nody for this token
				n.Token.UpdateRange(token); // expand the range of the token to this token	
				n.Nodes.Add(node); // add token node to current node ( we use node instead of n because we want to include this node into the parsetree)
				if(!(token.Type==TokenType.t3_3))
				{
					tree.Errors.Add(new ParseError("Unexpected token '" + token.Text.Replace("\n","") + "' found. Expected " + TokenType.t3_3, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
					return;
				}
				ParseN3_4(n);
				break;

			// N3_3 : t3_4 N3_5 {...}  
			case TokenType.t3_4:
				token = scanner.Scan(TokenType.t3_4); // let the scanner move on to the next token
 				node = n.CreateNode(token, token.ToString()); // create nody for this token
				n.Token.UpdateRange(token); // expand the range of the token to this token	
				n.Nodes.Add(node); // add token node to current node ( we use node instead of n because we want to include this node into the parsetree)
				if(!(token.Type==TokenType.t3_4))
				{
					tree.Errors.Add(new ParseError("Unexpected token '" + token.Text.Replace("\n","") + "' found. Expected " + TokenType.t3_4, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
					return;
				}
				ParseN3_5(n);
				break;

			// N3_3 : x3 N3_3X {...}  
			case TokenType.x3:
				token = scanner.Scan(TokenType.x3); // let the scanner move on to the next token
 				node = n.CreateNode(token, token.ToString()); // create nody for this token
				n.Token.UpdateRange(token); // expand the range of the token to this token	
				n.Nodes.Add(node); // add token node to current node ( we use node instead of n because we want to include this node into the parsetree)
				if(!(token.Type==TokenType.x3))
				{
					tree.Errors.Add(new ParseError("Unexpected token '" + token.Text.Replace("\n","") + "' found. Expected " + TokenType.x3, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
					return;
				}
				ParseN3_3X(n);
				break;

				default:
					tree.Errors.Add(new ParseError("Unexpected token '" + token.Text.Replace("\n","") + "' found.", ErrorLevel.NotLL1Rule, 0, token.StartPos, token.StartPos, token.Length));
				break;
			} 
			// This carries the widened range up one level of the chain.
			parent.Token.UpdateRange(n.Token); // expand the range of the token to this token	
		}
        
        //   N3_3X : t3_4 N3_5 | t3_3 N3_4 ;
        private void ParseN3_3X(ParseNode parent)
        { 
            // N3_3X follows an x3 inside N3_3 and accepts t3_4 then N3_5, or t3_3 then N3_4.
            Token token;
            ParseNode node;
            
            // create node and initialize it with the current token    
            ParseNode n = parent.CreateNode(scanner.GetToken(TokenType.N3_3X), "N3_3X");
            // link node to the parent node
            parent.Nodes.Add(n);
        
			// x3 is not offered, so x3 directly after x3 ends in the default error.
			token = scanner.LookAhead(TokenType.t3_4, TokenType.t3_3);
			switch(token.Type)
			{
			// N3_3X : t3_4 N3_5 {...}  
			case TokenType.t3_4:
				token = scanner.Scan(TokenType.t3_4); // let the scanner move on to the next token
 				node = n.CreateNode(token, token.ToString()); // create nody for this token
				n.Token.UpdateRange(token); // expand the range of the token to this token	
				n.Nodes.Add(node); // add token node to current node ( we use node instead of n because we want to include this node into the parsetree)
				if(!(token.Type==TokenType.t3_4))
				{
					tree.Errors.Add(new ParseError("Unexpected token '" + token.Text.Replace("\n","") + "' found. Expected " + TokenType.t3_4, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
					return;
				}
				ParseN3_5(n);
				break;

			// N3_3X : t3_3 N3_4 {...}  
			case TokenType.t3_3:
				token = scanner.Scan(TokenType.t3_3); // let the scanner move on to the next token
 				node = n.CreateNode(token, token.ToString()); // create nody for this token
				n.Token.UpdateRange(token); // expand the range of the token to this token	
				n.Nodes.Add(node); // add token node to current node ( we use node instead of n because we want to include this node into the parsetree)
				if(!(token.Type==TokenType.t3_3))
				{
					tree.Errors.Add(new ParseError("Unexpected token '" + token.Text.Replace("\n","") + "' found. Expected " + TokenType.t3_3, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
					return;
				}
				ParseN3_4(n);
				break;

				default:
					tree.Errors.Add(new ParseError("Unexpected token '" + token.Text.Replace("\n","") + "' found.", ErrorLevel.NotLL1Rule, 0, token.StartPos, token.StartPos, token.Length));
				break;
			} 
			// This is skipped only by the early returns in the cases above.
			parent.Token.UpdateRange(n.Token); // expand the range of the token to this token	
		}
        
        //   N3_4 : t3_4 N3_5 | t3_5 N3_6 | x3 N3_4X ;
        private void ParseN3_4(ParseNode parent)
        { 
            // N3_4: t3_4 leads to N3_5, t3_5 to N3_6, and x3 to N3_4X.
            Token token;
            ParseNode node;
            
            // create node and initialize it with the current token    
            ParseNode n = parent.CreateNode(scanner.GetToken(TokenType.N3_4), "N3_4");
            // link node to the parent node
            parent.Nodes.Add(n);
        
			// Lookahead does not consume, so the scan in the chosen case reads the same token
			// again.
			token = scanner.LookAhead(TokenType.t3_4, TokenType.t3_5, TokenType.x3);
			switch(token.Type)
			{
			// N3_4 : t3_4 N3_5 {...}  
			case TokenType.t3_4:
				token = scanner.Scan(TokenType.t3_4); // let the scanner move on to the next token
 				node = n.CreateNode(token, token.ToString()); // create nody for this token
				n.Token.UpdateRange(token); // expand the range of the token to this token	
				n.Nodes.Add(node); // add token node to current node ( we use node instead of n because we want to include this node into the parsetree)
				if(!(token.Type==TokenType.t3_4))
				{
					tree.Errors.Add(new ParseError("Unexpected token '" + token.Text.Replace("\n","") + "' found. Expected " + TokenType.t3_4, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
					return;
				}
				ParseN3_5(n);
				break;

			// N3_4 : t3_5 N3_6 {...}  
			case TokenType.t3_5:
				token = scanner.Scan(TokenType.t3_5); // let the scanner move on to the next token
 				node = n.CreateNode(token, token.ToString()); // create nody for this token
				n.Token.UpdateRange(token); // expand the range of the token to this token	
				n.Nodes.Add(node); // add token node to current node ( we use node instead of n because we want to include this node into the parsetree)
				if(!(token.Type==TokenType.t3_5))
				{
					tree.Errors.Add(new ParseError("Unexpected token '" + token.Text.Replace("\n","") + "' found. Expected " + TokenType.t3_5, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
					return;
				}
				ParseN3_6(n);
				break;

			// N3_4 : x3 N3_4X {...}  
			case TokenType.x3:
				token = scanner.Scan(TokenType.x3); // let the scanner move on to the next token
 				node = n.CreateNode(token, token.ToString()); // create nody for this token
				n.Token.UpdateRange(token); // expand the range of the token to this token	
				n.Nodes.Add(node); // add token node to current node ( we use node instead of n because we want to include this node into the parsetree)
				if(!(token.Type==TokenType.x3))
				{
					tree.Errors.Add(new ParseError("Unexpected token '" + token.Text.Replace("\n","") + "' found. Expected " + TokenType.x3, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
					return;
				}
				ParseN3_4X(n);
				break;

				default:
					tree.Errors.Add(new ParseError("Unexpected token '" + token.Text.Replace("\n","") + "' found.", ErrorLevel.NotLL1Rule, 0, token.StartPos, token.StartPos, token.Length));
				break;
			} 
			// This widens the parent after any nested levels have widened this node.
			parent.Token.UpdateRange(n.Token); // expand the range of the token to this token	
		}
        
        //   N3_4X : t3_5 N3_6 | t3_4 N3_5 ;
        private void ParseN3_4X(ParseNode parent)
        { 
            // N3_4X follows an x3 inside N3_4 and accepts t3_5 then N3_6, or t3_4 then N3_5.
            Token token;
            ParseNode node;
            
            // create node and initialize it with the current token    
            ParseNode n = parent.CreateNode(scanner.GetToken(TokenType.N3_4X), "N3_4X");
            // link node to the parent node
            parent.Nodes.Add(n);
        
			// Any other token, x3 included, reaches the default error.
			token = scanner.LookAhead(TokenType.t3_5, TokenType.t3_4);
			switch(token.Type)
			{
			// N3_4X : t3_5 N3_6 {...}  
			case TokenType.t3_5:
				token = scanner.Scan(TokenType.t3_5); // let the scanner move on to the next token
 				node = n.CreateNode(token, token.ToString()); // create nody for this token
				n.Token.UpdateRange(token); // expand the range of the token to this token	
				n.Nodes.Add(node); // add token node to current node ( we use node instead of n because we want to include this node into the parsetree)
				if(!(token.Type==TokenType.t3_5))
				{
					tree.Errors.Add(new ParseError("Unexpected token '" + token.Text.Replace("\n","") + "' found. Expected " + TokenType.t3_5, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
					return;
				}
				ParseN3_6(n);
				break;

			// N3_4X : t3_4 N3_5 {...}  
			case TokenType.t3_4:
				token = scanner.Scan(TokenType.t3_4); // let the scanner move on to the next token
 				node = n.CreateNode(token, token.ToString()); // create nody for this token
				n.Token.UpdateRange(token); // expand the range of the token to this token	
				n.Nodes.Add(node); // add token node to current node ( we use node instead of n because we want to include this node into the parsetree)
				if(!(token.Type==TokenType.t3_4))
				{
					tree.Errors.Add(new ParseError("Unexpected token '" + token.Text.Replace("\n","") + "' found. Expected " + TokenType.t3_4, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
					return;
				}
				ParseN3_5(n);
				break;

				default:
					tree.Errors.Add(new ParseError("Unexpected token '" + token.Text.Replace("\n","") + "' found.", ErrorLevel.NotLL1Rule, 0, token.StartPos, token.StartPos, token.Length));
				break;
			} 
			// This is skipped only when a per-token error returned early.
			parent.Token.UpdateRange(n.Token); // expand the range of the token to this token	
		}
        
        //   N3_5 : t3_5 N3_6 | t3_6 N3_7 | x3 N3_5X ;
        private void ParseN3_5(ParseNode parent)
        { 
            // N3_5: t3_5 leads to N3_6, t3_6 to N3_7, and x3 to N3_5X.
            Token token;
            ParseNode node;
            
            // create node and initialize it with the current token    
            ParseNode n = parent.CreateNode(scanner.GetToken(TokenType.N3_5), "N3_5");
            // link node to the parent node
            parent.Nodes.Add(n);
        
			// The same three-way choice as the lower levels, shifted up by one.
			token = scanner.LookAhead(TokenType.t3_5, TokenType.t3_6, TokenType.x3);
			switch(token.Type)
			{
			// N3_5 : t3_5 N3_6 {...}  
			case TokenType.t3_5:
				token = scanner.Scan(TokenType.t3_5); // let the scanner move on to the next token
 				node = n.CreateNode(token, token.ToString()); // create nody for this token
				n.Token.UpdateRange(token); // expand the range of the token to this token	
				n.Nodes.Add(node); // add token node to current node ( we use node instead of n because we want to include this node into the parsetree)
				if(!(token.Type==TokenType.t3_5))
				{
					tree.Errors.Add(new ParseError("Unexpected token '" + token.Text.Replace("\n","") + "' found. Expected " + TokenType.t3_5, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
					return;
				}
				ParseN3_6(n);
				break;

			// N3_5 : t3_6 N3_7 {...}  
			case TokenType.t3_6:
				token = scanner.Scan(TokenType.t3_6); // let the scanner move on to the next token
 				node = n.CreateNode(token, token.ToString()); // create nody for this token
				n.Token.UpdateRange(token); // expand the range of the token to this token	
				n.Nodes.Add(node); // add token node to current node ( we use node instead of n because we want to include this node into the parsetree)
				if(!(token.Type==TokenType.t3_6))
				{
					tree.Errors.Add(new ParseError("Unexpected token '" + token.Text.Replace("\n","") + "' found. Expected " + TokenType.t3_6, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
					return;
				}
				ParseN3_7(n);
				break;

			// N3_5 : x3 N3_5X {...}  
			case TokenType.x3:
				token = scanner.Scan(TokenType.x3); // let the scanner move on to the next token
 				node = n.CreateNode(token, token.ToString()); // create nody for this token
				n.Token.UpdateRange(token); // expand the range of the token to this token	
				n.Nodes.Add(node); // add token node to current node ( we use node instead of n because we want to include this node into the parsetree)
				if(!(token.Type==TokenType.x3))
				{
					tree.Errors.Add(new ParseError("Unexpected token '" + token.Text.Replace("\n","") + "' found. Expected " + TokenType.x3, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
					return;
				}
				ParseN3_5X(n);
				break;

				default:
					tree.Errors.Add(new ParseError("Unexpected token '" + token.Text.Replace("\n","") + "' found.", ErrorLevel.NotLL1Rule, 0, token.StartPos, token.StartPos, token.Length));
				break;
			} 
			// This widens the parent with the span collected in this node.
			parent.Token.UpdateRange(n.Token); // expand the range of the token to this token	
		}
        
        //   N3_5X : t3_6 N3_7 | t3_5 N3_6 ;
        private void ParseN3_5X(ParseNode parent)
        { 
            // N3_5X follows an x3 inside N3_5 and accepts t3_6 then N3_7, or t3_5 then N3_6.
            Token token;
            ParseNode node;
            
            // create node and initialize it with the current token    
            ParseNode n = parent.CreateNode(scanner.GetToken(TokenType.N3_5X), "N3_5X");
            // link node to the parent node
            parent.Nodes.Add(n);
        
			// x3 is not offered here.
			token = scanner.LookAhead(TokenType.t3_6, TokenType.t3_5);
			switch(token.Type)
			{
			// N3_5X : t3_6 N3_7 {...}  
			case TokenType.t3_6:
				token = scanner.Scan(TokenType.t3_6); // let the scanner move on to the next token
 				node = n.CreateNode(token, token.ToString()); // create nody for this token
				n.Token.UpdateRange(token); // expand the range of the token to this token	
				n.Nodes.Add(node); // add token node to current node ( we use node instead of n because we want to include this node into the parsetree)
				if(!(token.Type==TokenType.t3_6))
				{
					tree.Errors.Add(new ParseError("Unexpected token '" + token.Text.Replace("\n","") + "' found. Expected " + TokenType.t3_6, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
					return;
				}
				ParseN3_7(n);
				break;

			// N3_5X : t3_5 N3_6 {...}  
			case TokenType.t3_5:
				token = scanner.Scan(TokenType.t3_5); // let the scanner move on to the next token
 				node = n.CreateNode(token, token.ToString()); // create nody for this token
				n.Token.UpdateRange(token); // expand the range of the token to this token	
				n.Nodes.Add(node); // add token node to current node ( we use node instead of n because we want to include this node into the parsetree)
				if(!(token.Type==TokenType.t3_5))
				{
					tree.Errors.Add(new ParseError("Unexpected token '" + token.Text.Replace("\n","") + "' found. Expected " + TokenType.t3_5, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
					return;
				}
				ParseN3_6(n);
				break;

				default:
					tree.Errors.Add(new ParseError("Unexpected token '" + token.Text.Replace("\n","") + "' found.", ErrorLevel.NotLL1Rule, 0, token.StartPos, token.StartPos, token.Length));
				break;
			} 
			// This is skipped only by the early returns above.
			parent.Token.UpdateRange(n.Token); // expand the range of the token to this token	
		}
        
        //   N3_6 : t3_6 N3_7 | t3_7 N3_8 | x3 N3_6X ;
        private void ParseN3_6(ParseNode parent)
        { 
            // N3_6: t3_6 leads to N3_7, t3_7 to N3_8, and x3 to N3_6X.
            Token token;
            ParseNode node;
            
            // create node and initialize it with the current token    
            ParseNode n = parent.CreateNode(scanner.GetToken(TokenType.N3_6), "N3_6");
            // link node to the parent node
            parent.Nodes.Add(n);
        
			// Every case below scans exactly the type it matched before recursing one level
			// further.
			token = scanner.LookAhead(TokenType.t3_6, TokenType.t3_7, TokenType.x3);
			switch(token.Type)
			{
			// N3_6 : t3_6 N3_7 {...}  
			case TokenType.t3_6:
				token = scanner.Scan(TokenType.t3_6); // let the scanner move on to the next token
 				node = n.CreateNode(token, token.ToString()); // create nody for this token
				n.Token.UpdateRange(token); // expand the range of the token to this token	
				n.Nodes.Add(node); // add token node to current node ( we use node instead of n because we want to include this node into the parsetree)
				if(!(token.Type==TokenType.t3_6))
				{
					tree.Errors.Add(new ParseError("Unexpected token '" + token.Text.Replace("\n","") + "' found. Expected " + TokenType.t3_6, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
					return;
				}
				ParseN3_7(n);
				break;

			// N3_6 : t3_7 N3_8 {...}  
			case TokenType.t3_7:
				token = scanner.Scan(TokenType.t3_7); // let the scanner move on to the next token
 				node = n.CreateNode(token, token.ToString()); // create nody for this token
				n.Token.UpdateRange(token); // expand the range of the token to this token	
				n.Nodes.Add(node); // add token node to current node ( we use node instead of n because we want to include this node into the parsetree)
				if(!(token.Type==TokenType.t3_7))
				{
					tree.Errors.Add(new ParseError("Unexpected token '" + token.Text.Replace("\n","") + "' found. Expected " + TokenType.t3_7, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
					return;
				}
				ParseN3_8(n);
				break;

			// N3_6 : x3 N3_6X {...}  
			case TokenType.x3:
				token = scanner.Scan(TokenType.x3); // let the scanner move on to the next token
 				node = n.CreateNode(token, token.ToString()); // create nody for this token
				n.Token.UpdateRange(token); // expand the range of the token to this token	
				n.Nodes.Add(node); // add token node to current node ( we use node instead of n because we want to include this node into the parsetree)
				if(!(token.Type==TokenType.x3))
				{
					tree.Errors.Add(new ParseError("Unexpected token '" + token.Text.Replace("\n","") + "' found. Expected " + TokenType.x3, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
					return;
				}
				ParseN3_6X(n);
				break;

				default:
					tree.Errors.Add(new ParseError("Unexpected token '" + token.Text.Replace("\n","") + "' found.", ErrorLevel.NotLL1Rule, 0, token.StartPos, token.StartPos, token.Length));
				break;
			} 
			// This widens the parent after the nested levels finish, whether or not they recorded
			// errors.
			parent.Token.UpdateRange(n.Token); // expand the range of the token to this token	
		}
        
        //   N3_6X : t3_7 N3_8 | t3_6 N3_7 ;
        private void ParseN3_6X(ParseNode parent)
        { 
            // N3_6X follows an x3 inside N3_6 and accepts t3_7 then N3_8, or t3_6 then N3_7.
            Token token;
            ParseNode node;
            
            // create node and initialize it with the current token    
            ParseNode n = parent.CreateNode(scanner.GetToken(TokenType.N3_6X), "N3_6X");
            // link node to the parent node
            parent.Nodes.Add(n);
        
			// Any other token, including another x3, goes to the default error without being
			// consumed.
			token = scanner.LookAhead(TokenType.t3_7, TokenType.t3_6);
			switch(token.Type)
			{
			// N3_6X : t3_7 N3_8 {...}  
			case TokenType.t3_7:
				token = scanner.Scan(TokenType.t3_7); // let the scanner move on to the next token
 				node = n.CreateNode(token, token.ToString()); // create nody for this token
				n.Token.UpdateRange(token); // expand the range of the token to this token	
				n.Nodes.Add(node); // add token node to current node ( we use node instead of n because we want to include this node into the parsetree)
				if(!(token.Type==TokenType.t3_7))
				{
					tree.Errors.Add(new ParseError("Unexpected token '" + token.Text.Replace("\n","") + "' found. Expected " + TokenType.t3_7, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
					return;
				}
				ParseN3_8(n);
				break;

			// N3_6X : t3_6 N3_7 {...}  
			case TokenType.t3_6:
				token = scanner.Scan(TokenType.t3_6); // let the scanner move on to the next token
 				node = n.CreateNode(token, token.ToString()); // create nody for this token
				n.Token.UpdateRange(token); // expand the range of the token to this token	
				n.Nodes.Add(node); // add token node to current node ( we use node instead of n because we want to include this node into the parsetree)
				if(!(token.Type==TokenType.t3_6))
				{
					tree.Errors.Add(new ParseError("Unexpected token '" + token.Text.Replace("\n","") + "' found. Expected " + TokenType.t3_6, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
					return;
				}
				ParseN3_7(n);
				break;

				default:
					tree.Errors.Add(new ParseError("Unexpected token '" + token.Text.Replace("\n","") + "' found.", ErrorLevel.NotLL1Rule, 0, token.StartPos, token.StartPos, token.Length));
				break;
			} 
			// This is skipped only when a per-token error returned early, as in every rule here.
			parent.Token.UpdateRange(n.Token); // expand the range of the token to this token	
		}
	}
}
