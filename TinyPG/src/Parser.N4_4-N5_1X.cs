/*
 * Recursive-descent parse methods for two rule families: a chain of rules N4_4 to N4_8 over the
 * terminals t4_4 to t4_8 and x4, and Get5, which scans t5 and then enters N5_1 over t5_1, t5_2 and
 * x5. Each method adds a node for its rule under the caller's node and peeks at the next token to
 * pick an alternative. It then scans one terminal into a child node and calls the next rule, so
 * the call chain mirrors the tree being built. From N4_4 to N4_7, rule N4_i takes t4_i or the
 * terminal one step above it and hands off to the rule just past the one taken. An x4 before that
 * choice routes to an X variant, which offers the same two terminals but no second x4. The scanner
 * position and tree.Errors are the only shared state: errors are recorded, never thrown, and
 * parsing either continues or returns early.
 */
namespace TinyPG
{
		public partial class Parser
        {
		
		#region Parse-methods 
		        /// <summary>
		        /// First rule of the chain. It accepts t4_4 or t4_5, optionally after one x4.
		        /// Example: for input x4 t4_5 the x4 case runs, and ParseN4_4X takes t4_5 and calls
		        /// ParseN4_6, giving the tree N4_4 &gt; [x4, N4_4X &gt; [t4_5, N4_6 &gt; ...]].
		        /// </summary>
		        private void ParseN4_4(ParseNode parent)
        {
            Token t = null;
            ParseNode node = null;
            // The rule node is built from a token of the rule's own type. Its range then grows as
            // each child terminal and sub-rule is added, and at the end it is merged into the
            // caller's range.
            ParseNode nd = parent.CreateNode(scanner.GetToken(TokenType.N4_4), "N4_4");
            // The node is attached before any alternative is tried, so it stays in the tree even
            // when an error makes this method return early or leaves it without children.
            parent.Nodes.Add(nd);
			
			// Pick alternative based on lookahead tokens
			t = scanner.LookAhead(TokenType.t4_4, TokenType.t4_5, TokenType.x4);
			switch(t.Type)
			{
				// N4_4 = t4_4 N4_5  ; 
				case TokenType.t4_4: // Terminal
				{
					// Scan is given the type that LookAhead just matched. The check below still
					// compares the returned token's type before going deeper.
					t = scanner.Scan(TokenType.t4_4);
					node = nd.CreateNode(t, t.ToString());
		            // The range update and the child insertion come before the type check, so a
		            // mismatched token still widens this node and appears in the tree beside the
		            // error.
		            nd.Token.UpdateRange(t);
		            nd.Nodes.Add(node);
		            
	                if (t.Type != TokenType.t4_4)
	                {
	                    // ErrorLevel.Structure marks a scanned terminal whose type differs from the one the
	                    // branch expects. Newlines are stripped from the token text to keep the
	                    // message on one line, but carriage returns are kept.
	                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t4_4, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
	                    // Returning here skips the final range merge into the parent and skips the
	                    // follow-on rule, so the rest of this alternative is never parsed on this
	                    // path.
	                    return;
	                }	
			                        
                    // A t4_4 is followed by N4_5, whose terminals are t4_5 or t4_6. Errors
                    // recorded inside that call do not stop this method, which still breaks and
                    // merges its range.
                    ParseN4_5(nd);
			        
					break;
				}
				// N4_4 = t4_5 N4_6  ; 
				case TokenType.t4_5: // Terminal
				{
					t = scanner.Scan(TokenType.t4_5);
					node = nd.CreateNode(t, t.ToString());
		            nd.Token.UpdateRange(t);
		            nd.Nodes.Add(node);
		            
	                if (t.Type != TokenType.t4_5)
	                {
	                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t4_5, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
	                    return;
	                }	
			                        
                    // A t4_5 skips N4_5 and goes straight to N4_6, so the sequence t4_5 t4_6 and
                    // the sequence t4_5 t4_7 are both accepted from here.
                    ParseN4_6(nd);
			        
					break;
				}
				// N4_4 = x4 N4_4X  ; 
				case TokenType.x4: // Terminal
				{
					t = scanner.Scan(TokenType.x4);
					node = nd.CreateNode(t, t.ToString());
		            nd.Token.UpdateRange(t);
		            nd.Nodes.Add(node);
		            
	                if (t.Type != TokenType.x4)
	                {
	                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.x4, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
	                    return;
	                }	
			                        
                    // ParseN4_4X has no x4 alternative, so x4 x4 ends there with an
                    // ErrorLevel.NotLL1Rule error at the second x4.
                    ParseN4_4X(nd);
			        
					break;
				}
				default:
				{
                    // ErrorLevel.NotLL1Rule marks that the lookahead token fits no alternative. Nothing is
                    // consumed, the rule node stays childless, and execution falls through to the
                    // range update.
                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found.", ErrorLevel.NotLL1Rule, 0, t.StartPos, t.StartPos, t.Length));
					break;
				}
			}  
			
			// This runs after every case that breaks, including the default error case, but not
			// after an early return. A rule with a failed alternative can therefore still extend
			// its caller's range.
			parent.Token.UpdateRange(nd.Token);
        }
        
        /// <summary>
        /// It is reached only through the x4 case of N4_4. Its alternatives are listed in the
        /// opposite order from N4_4 but lead to the same follow rules: t4_5 to N4_6 and t4_4 to
        /// N4_5.
        /// </summary>
        private void ParseN4_4X(ParseNode parent)
        {
            Token t = null;
            ParseNode node = null;
            ParseNode nd = parent.CreateNode(scanner.GetToken(TokenType.N4_4X), "N4_4X");
            parent.Nodes.Add(nd);
			
			// Pick alternative based on lookahead tokens
			t = scanner.LookAhead(TokenType.t4_5, TokenType.t4_4);
			switch(t.Type)
			{
				// N4_4X = t4_5 N4_6  ; 
				case TokenType.t4_5: // Terminal
				{
					t = scanner.Scan(TokenType.t4_5);
					node = nd.CreateNode(t, t.ToString());
		            nd.Token.UpdateRange(t);
		            nd.Nodes.Add(node);
		            
	                if (t.Type != TokenType.t4_5)
	                {
	                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t4_5, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
	                    return;
	                }	
			                        
                    // Same hand-off as the t4_5 case of N4_4. Example: x4 t4_5 t4_6 yields N4_4X >
                    // [t4_5, N4_6 > [t4_6, N4_7 ...]].
                    ParseN4_6(nd);
			        
					break;
				}
				// N4_4X = t4_4 N4_5  ; 
				case TokenType.t4_4: // Terminal
				{
					t = scanner.Scan(TokenType.t4_4);
					node = nd.CreateNode(t, t.ToString());
		            nd.Token.UpdateRange(t);
		            nd.Nodes.Add(node);
		            
	                if (t.Type != TokenType.t4_4)
	                {
	                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t4_4, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
	                    return;
	                }	
			                        
                    // Same hand-off as the t4_4 case of N4_4, so x4 t4_4 continues exactly like a
                    // bare t4_4.
                    ParseN4_5(nd);
			        
					break;
				}
				default:
				{
                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found.", ErrorLevel.NotLL1Rule, 0, t.StartPos, t.StartPos, t.Length));
					break;
				}
			}  
			
			parent.Token.UpdateRange(nd.Token);
        }
        
        /// <summary>
        /// This is the shape of N4_4 moved one step up: t4_5 leads to N4_6, t4_6 to N4_7, and x4 to
        /// N4_5X. Example: t4_4 t4_6 parses as N4_4 &gt; [t4_4, N4_5 &gt; [t4_6, N4_7 ...]].
        /// </summary>
        private void ParseN4_5(ParseNode parent)
        {
            Token t = null;
            ParseNode node = null;
            ParseNode nd = parent.CreateNode(scanner.GetToken(TokenType.N4_5), "N4_5");
            parent.Nodes.Add(nd);
			
			// Pick alternative based on lookahead tokens
			t = scanner.LookAhead(TokenType.t4_5, TokenType.t4_6, TokenType.x4);
			switch(t.Type)
			{
				// N4_5 = t4_5 N4_6  ; 
				case TokenType.t4_5: // Terminal
				{
					t = scanner.Scan(TokenType.t4_5);
					node = nd.CreateNode(t, t.ToString());
		            nd.Token.UpdateRange(t);
		            nd.Nodes.Add(node);
		            
	                if (t.Type != TokenType.t4_5)
	                {
	                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t4_5, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
	                    return;
	                }	
			                        
                    ParseN4_6(nd);
			        
					break;
				}
				// N4_5 = t4_6 N4_7  ; 
				case TokenType.t4_6: // Terminal
				{
					t = scanner.Scan(TokenType.t4_6);
					node = nd.CreateNode(t, t.ToString());
		            nd.Token.UpdateRange(t);
		            nd.Nodes.Add(node);
		            
	                if (t.Type != TokenType.t4_6)
	                {
	                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t4_6, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
	                    return;
	                }	
			                        
                    // Taking t4_6 here skips N4_6, moving the chain two steps from the terminal
                    // that led into N4_5.
                    ParseN4_7(nd);
			        
					break;
				}
				// N4_5 = x4 N4_5X  ; 
				case TokenType.x4: // Terminal
				{
					t = scanner.Scan(TokenType.x4);
					node = nd.CreateNode(t, t.ToString());
		            nd.Token.UpdateRange(t);
		            nd.Nodes.Add(node);
		            
	                if (t.Type != TokenType.x4)
	                {
	                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.x4, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
	                    return;
	                }	
			                        
                    // As with N4_4, the x4 path hands off to a variant that rejects a further x4.
                    ParseN4_5X(nd);
			        
					break;
				}
				default:
				{
                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found.", ErrorLevel.NotLL1Rule, 0, t.StartPos, t.StartPos, t.Length));
					break;
				}
			}  
			
			parent.Token.UpdateRange(nd.Token);
        }
        
        /// <summary>
        /// It is reached only after x4 in N4_5. t4_6 leads to N4_7 and t4_5 to N4_6, the same
        /// targets N4_5 uses for those terminals.
        /// </summary>
        private void ParseN4_5X(ParseNode parent)
        {
            Token t = null;
            ParseNode node = null;
            ParseNode nd = parent.CreateNode(scanner.GetToken(TokenType.N4_5X), "N4_5X");
            parent.Nodes.Add(nd);
			
			// Pick alternative based on lookahead tokens
			t = scanner.LookAhead(TokenType.t4_6, TokenType.t4_5);
			switch(t.Type)
			{
				// N4_5X = t4_6 N4_7  ; 
				case TokenType.t4_6: // Terminal
				{
					t = scanner.Scan(TokenType.t4_6);
					node = nd.CreateNode(t, t.ToString());
		            nd.Token.UpdateRange(t);
		            nd.Nodes.Add(node);
		            
	                if (t.Type != TokenType.t4_6)
	                {
	                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t4_6, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
	                    return;
	                }	
			                        
                    ParseN4_7(nd);
			        
					break;
				}
				// N4_5X = t4_5 N4_6  ; 
				case TokenType.t4_5: // Terminal
				{
					t = scanner.Scan(TokenType.t4_5);
					node = nd.CreateNode(t, t.ToString());
		            nd.Token.UpdateRange(t);
		            nd.Nodes.Add(node);
		            
	                if (t.Type != TokenType.t4_5)
	                {
	                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t4_5, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
	                    return;
	                }	
			                        
                    ParseN4_6(nd);
			        
					break;
				}
				default:
				{
                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found.", ErrorLevel.NotLL1Rule, 0, t.StartPos, t.StartPos, t.Length));
					break;
				}
			}  
			
			parent.Token.UpdateRange(nd.Token);
        }
        
        /// <summary>
        /// Next step of the chain: t4_6 leads to N4_7, t4_7 to N4_8, and x4 to N4_6X.
        /// </summary>
        private void ParseN4_6(ParseNode parent)
        {
            Token t = null;
            ParseNode node = null;
            ParseNode nd = parent.CreateNode(scanner.GetToken(TokenType.N4_6), "N4_6");
            parent.Nodes.Add(nd);
			
			// Pick alternative based on lookahead tokens
			t = scanner.LookAhead(TokenType.t4_6, TokenType.t4_7, TokenType.x4);
			switch(t.Type)
			{
				// N4_6 = t4_6 N4_7  ; 
				case TokenType.t4_6: // Terminal
				{
					t = scanner.Scan(TokenType.t4_6);
					node = nd.CreateNode(t, t.ToString());
		            nd.Token.UpdateRange(t);
		            nd.Nodes.Add(node);
		            
	                if (t.Type != TokenType.t4_6)
	                {
	                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t4_6, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
	                    return;
	                }	
			                        
                    // A t4_6 is followed by N4_7, which accepts t4_7, t4_8 or x4.
                    ParseN4_7(nd);
			        
					break;
				}
				// N4_6 = t4_7 N4_8  ; 
				case TokenType.t4_7: // Terminal
				{
					t = scanner.Scan(TokenType.t4_7);
					node = nd.CreateNode(t, t.ToString());
		            nd.Token.UpdateRange(t);
		            nd.Nodes.Add(node);
		            
	                if (t.Type != TokenType.t4_7)
	                {
	                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t4_7, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
	                    return;
	                }	
			                        
                    // Taking t4_7 here goes straight to N4_8, whose only terminals are t4_8 and
                    // x4.
                    ParseN4_8(nd);
			        
					break;
				}
				// N4_6 = x4 N4_6X  ; 
				case TokenType.x4: // Terminal
				{
					t = scanner.Scan(TokenType.x4);
					node = nd.CreateNode(t, t.ToString());
		            nd.Token.UpdateRange(t);
		            nd.Nodes.Add(node);
		            
	                if (t.Type != TokenType.x4)
	                {
	                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.x4, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
	                    return;
	                }	
			                        
                    ParseN4_6X(nd);
			        
					break;
				}
				default:
				{
                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found.", ErrorLevel.NotLL1Rule, 0, t.StartPos, t.StartPos, t.Length));
					break;
				}
			}  
			
			parent.Token.UpdateRange(nd.Token);
        }
        
        /// <summary>
        /// It is reached only after x4 in N4_6. t4_7 leads to N4_8 and t4_6 to N4_7, matching
        /// N4_6's targets for those terminals.
        /// </summary>
        private void ParseN4_6X(ParseNode parent)
        {
            Token t = null;
            ParseNode node = null;
            ParseNode nd = parent.CreateNode(scanner.GetToken(TokenType.N4_6X), "N4_6X");
            parent.Nodes.Add(nd);
			
			// Pick alternative based on lookahead tokens
			t = scanner.LookAhead(TokenType.t4_7, TokenType.t4_6);
			switch(t.Type)
			{
				// N4_6X = t4_7 N4_8  ; 
				case TokenType.t4_7: // Terminal
				{
					t = scanner.Scan(TokenType.t4_7);
					node = nd.CreateNode(t, t.ToString());
		            nd.Token.UpdateRange(t);
		            nd.Nodes.Add(node);
		            
	                if (t.Type != TokenType.t4_7)
	                {
	                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t4_7, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
	                    return;
	                }	
			                        
                    // Example: t4_6 x4 t4_7 t4_8 eof runs N4_6 > x4, N4_6X > t4_7, N4_8 > t4_8,
                    // and N4_8X2 > eof.
                    ParseN4_8(nd);
			        
					break;
				}
				// N4_6X = t4_6 N4_7  ; 
				case TokenType.t4_6: // Terminal
				{
					t = scanner.Scan(TokenType.t4_6);
					node = nd.CreateNode(t, t.ToString());
		            nd.Token.UpdateRange(t);
		            nd.Nodes.Add(node);
		            
	                if (t.Type != TokenType.t4_6)
	                {
	                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t4_6, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
	                    return;
	                }	
			                        
                    ParseN4_7(nd);
			        
					break;
				}
				default:
				{
                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found.", ErrorLevel.NotLL1Rule, 0, t.StartPos, t.StartPos, t.Length));
					break;
				}
			}  
			
			parent.Token.UpdateRange(nd.Token);
        }
        
        /// <summary>
        /// After x4, N4_7X takes a t4_8 or a t4_7. A t4_8, bare or after x4, must be followed by
        /// N4_8X2, which wants eof or x4.
        /// </summary>
        private void ParseN4_7(ParseNode parent)
        {
            Token t = null;
            ParseNode node = null;
            ParseNode nd = parent.CreateNode(scanner.GetToken(TokenType.N4_7), "N4_7");
            parent.Nodes.Add(nd);
			
			// Pick alternative based on lookahead tokens
			t = scanner.LookAhead(TokenType.t4_7, TokenType.t4_8, TokenType.x4);
			// The three cases end differently: t4_7 continues in N4_8, t4_8 goes to the closing
			// rule N4_8X2, and x4 goes to N4_7X.
			switch(t.Type)
			{
				// N4_7 = t4_7 N4_8  ; 
				case TokenType.t4_7: // Terminal
				{
					t = scanner.Scan(TokenType.t4_7);
					node = nd.CreateNode(t, t.ToString());
		            nd.Token.UpdateRange(t);
		            nd.Nodes.Add(node);
		            
	                if (t.Type != TokenType.t4_7)
	                {
	                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t4_7, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
	                    return;
	                }	
			                        
                    // A t4_7 here leads to N4_8, which in turn accepts t4_8 or x4.
                    ParseN4_8(nd);
			        
					break;
				}
				// N4_7 = t4_8 N4_8X2  ; 
				case TokenType.t4_8: // Terminal
				{
					t = scanner.Scan(TokenType.t4_8);
					node = nd.CreateNode(t, t.ToString());
		            nd.Token.UpdateRange(t);
		            nd.Nodes.Add(node);
		            
	                if (t.Type != TokenType.t4_8)
	                {
	                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t4_8, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
	                    return;
	                }	
			                        
                    // Example: t4_8 eof gives N4_7 > [t4_8, N4_8X2 > eof].
                    ParseN4_8X2(nd);
			        
					break;
				}
				// N4_7 = x4 N4_7X  ; 
				case TokenType.x4: // Terminal
				{
					t = scanner.Scan(TokenType.x4);
					node = nd.CreateNode(t, t.ToString());
		            nd.Token.UpdateRange(t);
		            nd.Nodes.Add(node);
		            
	                if (t.Type != TokenType.x4)
	                {
	                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.x4, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
	                    return;
	                }	
			                        
                    ParseN4_7X(nd);
			        
					break;
				}
				default:
				{
                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found.", ErrorLevel.NotLL1Rule, 0, t.StartPos, t.StartPos, t.Length));
					break;
				}
			}  
			
			parent.Token.UpdateRange(nd.Token);
        }
        
        /// <summary>
        /// Reached only after x4 in N4_7, with no second x4 allowed. The t4_8 branch goes on to
        /// N4_8X2, as in N4_7.
        /// </summary>
        private void ParseN4_7X(ParseNode parent)
        {
            Token t = null;
            ParseNode node = null;
            ParseNode nd = parent.CreateNode(scanner.GetToken(TokenType.N4_7X), "N4_7X");
            parent.Nodes.Add(nd);
			
			// Pick alternative based on lookahead tokens
			t = scanner.LookAhead(TokenType.t4_8, TokenType.t4_7);
			// x4 is excluded here as in the other X variants, so after the x4 only t4_8 or t4_7
			// may follow.
			switch(t.Type)
			{
				// N4_7X = t4_8 N4_8X2  ; 
				case TokenType.t4_8: // Terminal
				{
					t = scanner.Scan(TokenType.t4_8);
					node = nd.CreateNode(t, t.ToString());
		            nd.Token.UpdateRange(t);
		            nd.Nodes.Add(node);
		            
	                if (t.Type != TokenType.t4_8)
	                {
	                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t4_8, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
	                    return;
	                }	
			                        
                    ParseN4_8X2(nd);
			        
					break;
				}
				// N4_7X = t4_7 N4_8  ; 
				case TokenType.t4_7: // Terminal
				{
					t = scanner.Scan(TokenType.t4_7);
					node = nd.CreateNode(t, t.ToString());
		            nd.Token.UpdateRange(t);
		            nd.Nodes.Add(node);
		            
	                if (t.Type != TokenType.t4_7)
	                {
	                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t4_7, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
	                    return;
	                }	
			                        
                    // A t4_7 after x4 still continues in N4_8, the same as a bare t4_7 in N4_7.
                    ParseN4_8(nd);
			        
					break;
				}
				default:
				{
                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found.", ErrorLevel.NotLL1Rule, 0, t.StartPos, t.StartPos, t.Length));
					break;
				}
			}  
			
			parent.Token.UpdateRange(nd.Token);
        }
        
        /// <summary>
        /// Last rule of the chain: t4_8 goes to N4_8X2, and x4 goes to N4_8X1. Example: t4_7 x4 eof
        /// runs N4_7 &gt; t4_7, N4_8 &gt; x4, and N4_8X1 &gt; eof.
        /// </summary>
        private void ParseN4_8(ParseNode parent)
        {
            Token t = null;
            ParseNode node = null;
            ParseNode nd = parent.CreateNode(scanner.GetToken(TokenType.N4_8), "N4_8");
            parent.Nodes.Add(nd);
			
			// Pick alternative based on lookahead tokens
			t = scanner.LookAhead(TokenType.t4_8, TokenType.x4);
			switch(t.Type)
			{
				// N4_8 = t4_8 N4_8X2  ; 
				case TokenType.t4_8: // Terminal
				{
					t = scanner.Scan(TokenType.t4_8);
					node = nd.CreateNode(t, t.ToString());
		            nd.Token.UpdateRange(t);
		            nd.Nodes.Add(node);
		            
	                if (t.Type != TokenType.t4_8)
	                {
	                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t4_8, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
	                    return;
	                }	
			                        
                    ParseN4_8X2(nd);
			        
					break;
				}
				// N4_8 = x4 N4_8X1  ; 
				case TokenType.x4: // Terminal
				{
					t = scanner.Scan(TokenType.x4);
					node = nd.CreateNode(t, t.ToString());
		            nd.Token.UpdateRange(t);
		            nd.Nodes.Add(node);
		            
	                if (t.Type != TokenType.x4)
	                {
	                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.x4, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
	                    return;
	                }	
			                        
                    // After this x4, N4_8X1 allows either eof or a t4_8. So t4_7 x4 t4_8 is
                    // accepted, and the t4_8 there is not followed by N4_8X2.
                    ParseN4_8X1(nd);
			        
					break;
				}
				default:
				{
                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found.", ErrorLevel.NotLL1Rule, 0, t.StartPos, t.StartPos, t.Length));
					break;
				}
			}  
			
			parent.Token.UpdateRange(nd.Token);
        }
        
        /// <summary>
        /// It is reached only after x4 in N4_8. It accepts eof or t4_8 and calls no further rule,
        /// so whatever comes after the t4_8 is not examined here.
        /// </summary>
        private void ParseN4_8X1(ParseNode parent)
        {
            Token t = null;
            ParseNode node = null;
            ParseNode nd = parent.CreateNode(scanner.GetToken(TokenType.N4_8X1), "N4_8X1");
            parent.Nodes.Add(nd);
			
			// Pick alternative based on lookahead tokens
			t = scanner.LookAhead(TokenType.eof, TokenType.t4_8);
			switch(t.Type)
			{
				// N4_8X1 = eof  ; 
				case TokenType.eof: // Terminal
				{
					// eof is scanned and added as a child node like any other terminal, so a
					// complete parse through this branch ends with an eof leaf.
					t = scanner.Scan(TokenType.eof);
					node = nd.CreateNode(t, t.ToString());
		            nd.Token.UpdateRange(t);
		            nd.Nodes.Add(node);
		            
	                if (t.Type != TokenType.eof)
	                {
	                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.eof, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
	                    return;
	                }	
			        
					// The terminal branches here have no follow-on call. After the check, control
					// goes straight to the range merge.
					break;
				}
				// N4_8X1 = t4_8  ; 
				case TokenType.t4_8: // Terminal
				{
					t = scanner.Scan(TokenType.t4_8);
					node = nd.CreateNode(t, t.ToString());
		            nd.Token.UpdateRange(t);
		            nd.Nodes.Add(node);
		            
	                if (t.Type != TokenType.t4_8)
	                {
	                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t4_8, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
	                    return;
	                }	
			        
					// Example: x4 t4_8 yields N4_8 > [x4, N4_8X1 > t4_8], and N4_8X2 is never
					// entered on this path.
					break;
				}
				default:
				{
                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found.", ErrorLevel.NotLL1Rule, 0, t.StartPos, t.StartPos, t.Length));
					break;
				}
			}  
			
			parent.Token.UpdateRange(nd.Token);
        }
        
        /// <summary>
        /// Reached after t4_8, in N4_8 or in the t4_8 branch of N4_7 or N4_7X. It accepts eof or x4
        /// and calls no further rule, so nothing after x4 is checked here.
        /// </summary>
        private void ParseN4_8X2(ParseNode parent)
        {
            Token t = null;
            ParseNode node = null;
            ParseNode nd = parent.CreateNode(scanner.GetToken(TokenType.N4_8X2), "N4_8X2");
            parent.Nodes.Add(nd);
			
			// Pick alternative based on lookahead tokens
			t = scanner.LookAhead(TokenType.eof, TokenType.x4);
			switch(t.Type)
			{
				// N4_8X2 = eof  ; 
				case TokenType.eof: // Terminal
				{
					t = scanner.Scan(TokenType.eof);
					node = nd.CreateNode(t, t.ToString());
		            nd.Token.UpdateRange(t);
		            nd.Nodes.Add(node);
		            
	                if (t.Type != TokenType.eof)
	                {
	                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.eof, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
	                    return;
	                }	
			        
					break;
				}
				// N4_8X2 = x4  ; 
				case TokenType.x4: // Terminal
				{
					// A closing x4 is scanned and kept as a leaf. Any later x4 is not checked by
					// this method.
					t = scanner.Scan(TokenType.x4);
					node = nd.CreateNode(t, t.ToString());
		            nd.Token.UpdateRange(t);
		            nd.Nodes.Add(node);
		            
	                if (t.Type != TokenType.x4)
	                {
	                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.x4, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
	                    return;
	                }	
			        
					break;
				}
				default:
				{
                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found.", ErrorLevel.NotLL1Rule, 0, t.StartPos, t.StartPos, t.Length));
					break;
				}
			}  
			
			parent.Token.UpdateRange(nd.Token);
        }
        
        /// <summary>
        /// This rule has a single fixed shape, t5 followed by N5_1, so it scans directly instead of
        /// switching on a lookahead.
        /// </summary>
        private void ParseGet5(ParseNode parent)
        {
            Token t = null;
            ParseNode node = null;
            ParseNode nd = parent.CreateNode(scanner.GetToken(TokenType.Get5), "Get5");
            parent.Nodes.Add(nd);
			
			// With one possible token there is no lookahead switch and no ErrorLevel.NotLL1Rule error; a wrong
			// token is reported through the check below.
			t = scanner.Scan(TokenType.t5);
			node = nd.CreateNode(t, t.ToString());
            // As in the chain rules, the scanned token widens the node and joins the tree before
            // its type is checked.
            nd.Token.UpdateRange(t);
            nd.Nodes.Add(node);
            
            if (t.Type != TokenType.t5)
            {
                tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t5, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                // On a wrong first token, N5_1 is never parsed and the parent's range is not
                // merged with this node's.
                return;
            }
			// N5_1 runs only after a matching t5. Its own errors do not stop the range merge that
			// follows.
			ParseN5_1(nd);
			
			parent.Token.UpdateRange(nd.Token);
        }
        
        /// <summary>
        /// This has the same shape as N4_4 for the 5 family: t5_1 leads to N5_2, t5_2 to N5_3, and
        /// x5 to N5_1X. Example: t5 x5 t5_2 parses as Get5 &gt; [t5, N5_1 &gt; [x5, N5_1X &gt;
        /// [t5_2, N5_3 ...]]].
        /// </summary>
        private void ParseN5_1(ParseNode parent)
        {
            Token t = null;
            ParseNode node = null;
            ParseNode nd = parent.CreateNode(scanner.GetToken(TokenType.N5_1), "N5_1");
            parent.Nodes.Add(nd);
			
			// Pick alternative based on lookahead tokens
			t = scanner.LookAhead(TokenType.t5_1, TokenType.t5_2, TokenType.x5);
			switch(t.Type)
			{
				// N5_1 = t5_1 N5_2  ; 
				case TokenType.t5_1: // Terminal
				{
					t = scanner.Scan(TokenType.t5_1);
					node = nd.CreateNode(t, t.ToString());
		            nd.Token.UpdateRange(t);
		            nd.Nodes.Add(node);
		            
	                if (t.Type != TokenType.t5_1)
	                {
	                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t5_1, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
	                    return;
	                }	
			                        
                    ParseN5_2(nd);
			        
					break;
				}
				// N5_1 = t5_2 N5_3  ; 
				case TokenType.t5_2: // Terminal
				{
					t = scanner.Scan(TokenType.t5_2);
					node = nd.CreateNode(t, t.ToString());
		            nd.Token.UpdateRange(t);
		            nd.Nodes.Add(node);
		            
	                if (t.Type != TokenType.t5_2)
	                {
	                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t5_2, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
	                    return;
	                }	
			                        
                    ParseN5_3(nd);
			        
					break;
				}
				// N5_1 = x5 N5_1X  ; 
				case TokenType.x5: // Terminal
				{
					t = scanner.Scan(TokenType.x5);
					node = nd.CreateNode(t, t.ToString());
		            nd.Token.UpdateRange(t);
		            nd.Nodes.Add(node);
		            
	                if (t.Type != TokenType.x5)
	                {
	                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.x5, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
	                    return;
	                }	
			                        
                    // N5_1X has no x5 alternative, so x5 x5 reports ErrorLevel.NotLL1Rule at the
                    // second x5.
                    ParseN5_1X(nd);
			        
					break;
				}
				default:
				{
                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found.", ErrorLevel.NotLL1Rule, 0, t.StartPos, t.StartPos, t.Length));
					break;
				}
			}  
			
			parent.Token.UpdateRange(nd.Token);
        }
        
        /// <summary>
        /// It is reached only after x5 in N5_1. It offers t5_2 then t5_1, leading to N5_3 and N5_2
        /// as N5_1 does.
        /// </summary>
        private void ParseN5_1X(ParseNode parent)
        {
            Token t = null;
            ParseNode node = null;
            ParseNode nd = parent.CreateNode(scanner.GetToken(TokenType.N5_1X), "N5_1X");
            parent.Nodes.Add(nd);
			
			// Pick alternative based on lookahead tokens
			t = scanner.LookAhead(TokenType.t5_2, TokenType.t5_1);
			switch(t.Type)
			{
				// N5_1X = t5_2 N5_3  ; 
				case TokenType.t5_2: // Terminal
				{
					t = scanner.Scan(TokenType.t5_2);
					node = nd.CreateNode(t, t.ToString());
		            nd.Token.UpdateRange(t);
		            nd.Nodes.Add(node);
		            
	                if (t.Type != TokenType.t5_2)
	                {
	                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t5_2, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
	                    return;
	                }	
			                        
                    ParseN5_3(nd);
			        
					break;
				}
				// N5_1X = t5_1 N5_2  ; 
				case TokenType.t5_1: // Terminal
				{
					t = scanner.Scan(TokenType.t5_1);
					node = nd.CreateNode(t, t.ToString());
		            nd.Token.UpdateRange(t);
		            nd.Nodes.Add(node);
		            
	                if (t.Type != TokenType.t5_1)
	                {
	                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t5_1, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
	                    return;
	                }	
			                        
                    // A t5_1 after x5 continues in N5_2, the same as a bare t5_1 in N5_1.
                    ParseN5_2(nd);
			        
					break;
				}
				default:
				{
                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found.", ErrorLevel.NotLL1Rule, 0, t.StartPos, t.StartPos, t.Length));
					break;
				}
			}  
			
			// As in every rule here, this merge is skipped only when a branch returns early on a
			// mismatched terminal.
			parent.Token.UpdateRange(nd.Token);
        }
		#endregion // Parse-methods
		

        }
}
