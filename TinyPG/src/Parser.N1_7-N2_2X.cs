/*
 * Builds parse-tree nodes by recursive descent for two chains of grammar rules: one from N1_7 to
 * the terminal rules N1_10X1 and N1_10X2, and one that starts at Get2 with t2 and runs through
 * N2_1, N2_2 and their X variants. Each method creates its own node and attaches it to the
 * caller's node before reading any input. It then peeks with LookAhead, consumes the chosen token
 * with Scan, adds it as a leaf, and passes its own node as the parent to the next rule method.
 * State flows through the scanner position, the tree's Errors list and the node passed as parent,
 * because no method returns a value. When the nested call returns, each method widens its parent's
 * token range to cover its own, so ranges grow bottom-up as the recursion unwinds.
 */
using System;

namespace TinyPG
{
  public partial class Parser
  {
  #region Parsing
    /// <summary>
    /// Entry to the N1 chain. Each branch moves forward in the chain, so the recursion has no
    /// cycle: t1_7 leads to N1_8, t1_8 skips to N1_9, and x1 defers the choice to N1_7X. Example:
    /// t1_7 t1_8 t1_9 t1_10 eof nests N1_7 &gt; N1_8 &gt; N1_9 &gt; N1_10 &gt; N1_10X2, consuming
    /// one token per level and ending on eof. The shortest accepted run is t1_8 t1_10 eof, which
    /// goes through N1_9 and N1_10X2.
    /// </summary>
    private void ParseN1_7(ParseNode parent) {
      Token token;
      ParseNode node;
      // The rule node takes its token from GetToken rather than from the input, and its range is
      // then grown by each UpdateRange call below.
      ParseNode mynode = parent.CreateNode(scanner.GetToken(TokenType.N1_7), "N1_7");
      // The node is attached before parsing, so even when a branch returns early it stays in the
      // tree with whatever leaves it has by then.
      parent.Nodes.Add(mynode);
      // This only peeks; nothing is consumed until the matching case calls Scan.
      token = scanner.LookAhead(TokenType.t1_7, TokenType.t1_8, TokenType.x1);
      switch (token.Type) {
        case TokenType.t1_7: 
          token = scanner.Scan(TokenType.t1_7);
          node = mynode.CreateNode(token, token.ToString());
          // Grows this rule's range to include the leaf just scanned; the parent's range is
          // updated only at the end of the method.
          mynode.Token.UpdateRange(token);
          mynode.Nodes.Add(node);
          // On a mismatch, a Structure error is recorded and the method returns. That return also
          // skips the parent range update at the end, so the parent's range does not take in this
          // node.
          if (token.Type != TokenType.t1_7) {
            // Newlines are removed from the found text so the message stays on one line, and the
            // expected type is appended by its enum name.
            tree.Errors.Add(new ParseError("Unexpected token '"+ token.Text.Replace("\n", "")+"' found. Expected "+TokenType.t1_7, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
            return;
          }
          // The t1_7 leaf is followed by the whole of N1_8, which is parsed under this node.
          ParseN1_8(mynode);
          break;
        case TokenType.t1_8: 
          token = scanner.Scan(TokenType.t1_8);
          node = mynode.CreateNode(token, token.ToString());
          mynode.Token.UpdateRange(token);
          mynode.Nodes.Add(node);
          if (token.Type != TokenType.t1_8) {
            tree.Errors.Add(new ParseError("Unexpected token '"+ token.Text.Replace("\n", "")+"' found. Expected "+TokenType.t1_8, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
            return;
          }
          // Taking t1_8 here skips N1_8 and continues directly at N1_9, the same rule N1_8 reaches
          // after its own t1_8.
          ParseN1_9(mynode);
          break;
        case TokenType.x1: 
          token = scanner.Scan(TokenType.x1);
          node = mynode.CreateNode(token, token.ToString());
          mynode.Token.UpdateRange(token);
          mynode.Nodes.Add(node);
          if (token.Type != TokenType.x1) {
            tree.Errors.Add(new ParseError("Unexpected token '"+ token.Text.Replace("\n", "")+"' found. Expected "+TokenType.x1, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
            return;
          }
          // x1 postpones the choice. N1_7X accepts the same two tokens, t1_8 or t1_7, with the
          // same follow-on rules, but not a second x1, so x1 cannot repeat at this level.
          ParseN1_7X(mynode);
          break;
      // No listed alternative matched. No token is consumed and no nested rule is called, so this
      // node stays in the tree with no children, and the error uses ErrorLevel.NotLL1Rule rather than
      // the ErrorLevel.Structure used for a failed expected token.
      default :
      tree.Errors.Add(new ParseError("Unexpected token '"+ token.Text.Replace("\n", "")+"' found.", ErrorLevel.NotLL1Rule, 0, token.StartPos, token.StartPos, token.Length));
      break;
      }
      // This runs after the nested rule returns, so the parent's range covers every leaf under
      // this node. The early returns above skip it, but it is still reached after the default
      // error.
      parent.Token.UpdateRange(mynode.Token);    
    }
    /// <summary>
    /// Reached only after x1 in N1_7. It offers the same two continuations as N1_7 without the x1
    /// branch: t1_8 leads to N1_9 and t1_7 to N1_8. Example: x1 t1_7 followed by N1_8's input
    /// yields N1_7 &gt; [x1, N1_7X &gt; [t1_7, N1_8 &gt; ...]], one level deeper than taking t1_7
    /// directly.
    /// </summary>
    private void ParseN1_7X(ParseNode parent) {
      Token token;
      ParseNode node;
      ParseNode mynode = parent.CreateNode(scanner.GetToken(TokenType.N1_7X), "N1_7X");
      parent.Nodes.Add(mynode);
      // Lists t1_8 before t1_7, the reverse of N1_7. Any other token falls to the default error,
      // which leaves this node without children while the x1 leaf stays in N1_7.
      token = scanner.LookAhead(TokenType.t1_8, TokenType.t1_7);
      switch (token.Type) {
        case TokenType.t1_8: 
          token = scanner.Scan(TokenType.t1_8);
          node = mynode.CreateNode(token, token.ToString());
          mynode.Token.UpdateRange(token);
          mynode.Nodes.Add(node);
          if (token.Type != TokenType.t1_8) {
            tree.Errors.Add(new ParseError("Unexpected token '"+ token.Text.Replace("\n", "")+"' found. Expected "+TokenType.t1_8, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
            return;
          }
          ParseN1_9(mynode);
          break;
        case TokenType.t1_7: 
          token = scanner.Scan(TokenType.t1_7);
          node = mynode.CreateNode(token, token.ToString());
          mynode.Token.UpdateRange(token);
          mynode.Nodes.Add(node);
          if (token.Type != TokenType.t1_7) {
            tree.Errors.Add(new ParseError("Unexpected token '"+ token.Text.Replace("\n", "")+"' found. Expected "+TokenType.t1_7, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
            return;
          }
          ParseN1_8(mynode);
          break;
      default :
      tree.Errors.Add(new ParseError("Unexpected token '"+ token.Text.Replace("\n", "")+"' found.", ErrorLevel.NotLL1Rule, 0, token.StartPos, token.StartPos, token.Length));
      break;
      }
      parent.Token.UpdateRange(mynode.Token);    
    }
    /// <summary>
    /// Same shape as N1_7, shifted one step along: t1_8 leads to N1_9, t1_9 skips to N1_10, and x1
    /// leads to N1_8X. It is called from the t1_7 branches of N1_7 and N1_7X.
    /// </summary>
    private void ParseN1_8(ParseNode parent) {
      Token token;
      ParseNode node;
      ParseNode mynode = parent.CreateNode(scanner.GetToken(TokenType.N1_8), "N1_8");
      parent.Nodes.Add(mynode);
      // Any token outside these three ends this rule with the NotLL1Rule error in the default
      // branch, and no leaf is added.
      token = scanner.LookAhead(TokenType.t1_8, TokenType.t1_9, TokenType.x1);
      switch (token.Type) {
        case TokenType.t1_8: 
          token = scanner.Scan(TokenType.t1_8);
          node = mynode.CreateNode(token, token.ToString());
          mynode.Token.UpdateRange(token);
          mynode.Nodes.Add(node);
          if (token.Type != TokenType.t1_8) {
            tree.Errors.Add(new ParseError("Unexpected token '"+ token.Text.Replace("\n", "")+"' found. Expected "+TokenType.t1_8, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
            return;
          }
          ParseN1_9(mynode);
          break;
        case TokenType.t1_9: 
          token = scanner.Scan(TokenType.t1_9);
          node = mynode.CreateNode(token, token.ToString());
          mynode.Token.UpdateRange(token);
          mynode.Nodes.Add(node);
          if (token.Type != TokenType.t1_9) {
            tree.Errors.Add(new ParseError("Unexpected token '"+ token.Text.Replace("\n", "")+"' found. Expected "+TokenType.t1_9, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
            return;
          }
          ParseN1_10(mynode);
          break;
        case TokenType.x1: 
          token = scanner.Scan(TokenType.x1);
          node = mynode.CreateNode(token, token.ToString());
          mynode.Token.UpdateRange(token);
          mynode.Nodes.Add(node);
          if (token.Type != TokenType.x1) {
            tree.Errors.Add(new ParseError("Unexpected token '"+ token.Text.Replace("\n", "")+"' found. Expected "+TokenType.x1, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
            return;
          }
          // After x1, N1_8X leads on to N1_10 or N1_9. Neither path re-enters N1_8, so at most one
          // x1 is accepted at this level.
          ParseN1_8X(mynode);
          break;
      default :
      tree.Errors.Add(new ParseError("Unexpected token '"+ token.Text.Replace("\n", "")+"' found.", ErrorLevel.NotLL1Rule, 0, token.StartPos, token.StartPos, token.Length));
      break;
      }
      parent.Token.UpdateRange(mynode.Token);    
    }
    /// <summary>
    /// Reached only after x1 in N1_8. It mirrors N1_7X one step later: t1_9 leads to N1_10 and t1_8
    /// to N1_9.
    /// </summary>
    private void ParseN1_8X(ParseNode parent) {
      Token token;
      ParseNode node;
      ParseNode mynode = parent.CreateNode(scanner.GetToken(TokenType.N1_8X), "N1_8X");
      parent.Nodes.Add(mynode);
      // If neither token is next, the default error leaves N1_8X empty while the x1 leaf stays in
      // N1_8.
      token = scanner.LookAhead(TokenType.t1_9, TokenType.t1_8);
      switch (token.Type) {
        case TokenType.t1_9: 
          token = scanner.Scan(TokenType.t1_9);
          node = mynode.CreateNode(token, token.ToString());
          mynode.Token.UpdateRange(token);
          mynode.Nodes.Add(node);
          if (token.Type != TokenType.t1_9) {
            tree.Errors.Add(new ParseError("Unexpected token '"+ token.Text.Replace("\n", "")+"' found. Expected "+TokenType.t1_9, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
            return;
          }
          ParseN1_10(mynode);
          break;
        case TokenType.t1_8: 
          token = scanner.Scan(TokenType.t1_8);
          node = mynode.CreateNode(token, token.ToString());
          mynode.Token.UpdateRange(token);
          mynode.Nodes.Add(node);
          if (token.Type != TokenType.t1_8) {
            tree.Errors.Add(new ParseError("Unexpected token '"+ token.Text.Replace("\n", "")+"' found. Expected "+TokenType.t1_8, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
            return;
          }
          ParseN1_9(mynode);
          break;
      default :
      tree.Errors.Add(new ParseError("Unexpected token '"+ token.Text.Replace("\n", "")+"' found.", ErrorLevel.NotLL1Rule, 0, token.StartPos, token.StartPos, token.Length));
      break;
      }
      parent.Token.UpdateRange(mynode.Token);    
    }
    /// <summary>
    /// The t1_10 branch skips N1_10 and goes straight to N1_10X2, just as N1_10 does after its own
    /// t1_10. So both t1_9 t1_10 and t1_10 alone end in N1_10X2. x1 leads to N1_9X.
    /// </summary>
    private void ParseN1_9(ParseNode parent) {
      Token token;
      ParseNode node;
      ParseNode mynode = parent.CreateNode(scanner.GetToken(TokenType.N1_9), "N1_9");
      parent.Nodes.Add(mynode);
      token = scanner.LookAhead(TokenType.t1_9, TokenType.t1_10, TokenType.x1);
      switch (token.Type) {
        case TokenType.t1_9: 
          token = scanner.Scan(TokenType.t1_9);
          node = mynode.CreateNode(token, token.ToString());
          mynode.Token.UpdateRange(token);
          mynode.Nodes.Add(node);
          if (token.Type != TokenType.t1_9) {
            tree.Errors.Add(new ParseError("Unexpected token '"+ token.Text.Replace("\n", "")+"' found. Expected "+TokenType.t1_9, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
            return;
          }
          ParseN1_10(mynode);
          break;
        case TokenType.t1_10: 
          token = scanner.Scan(TokenType.t1_10);
          node = mynode.CreateNode(token, token.ToString());
          mynode.Token.UpdateRange(token);
          mynode.Nodes.Add(node);
          if (token.Type != TokenType.t1_10) {
            tree.Errors.Add(new ParseError("Unexpected token '"+ token.Text.Replace("\n", "")+"' found. Expected "+TokenType.t1_10, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
            return;
          }
          // Example: the input t1_10 eof at this point gives N1_9 > [t1_10, N1_10X2 > [eof]].
          ParseN1_10X2(mynode);
          break;
        case TokenType.x1: 
          token = scanner.Scan(TokenType.x1);
          node = mynode.CreateNode(token, token.ToString());
          mynode.Token.UpdateRange(token);
          mynode.Nodes.Add(node);
          if (token.Type != TokenType.x1) {
            tree.Errors.Add(new ParseError("Unexpected token '"+ token.Text.Replace("\n", "")+"' found. Expected "+TokenType.x1, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
            return;
          }
          // Example: x1 t1_9 t1_10 eof gives N1_9 > [x1, N1_9X > [t1_9, N1_10 > [t1_10, N1_10X2 >
          // [eof]]]].
          ParseN1_9X(mynode);
          break;
      default :
      tree.Errors.Add(new ParseError("Unexpected token '"+ token.Text.Replace("\n", "")+"' found.", ErrorLevel.NotLL1Rule, 0, token.StartPos, token.StartPos, token.Length));
      break;
      }
      parent.Token.UpdateRange(mynode.Token);    
    }
    /// <summary>
    /// Reached only after x1 in N1_9: t1_10 continues into N1_10X2, or t1_9 into N1_10.
    /// </summary>
    private void ParseN1_9X(ParseNode parent) {
      Token token;
      ParseNode node;
      ParseNode mynode = parent.CreateNode(scanner.GetToken(TokenType.N1_9X), "N1_9X");
      parent.Nodes.Add(mynode);
      token = scanner.LookAhead(TokenType.t1_10, TokenType.t1_9);
      switch (token.Type) {
        case TokenType.t1_10: 
          token = scanner.Scan(TokenType.t1_10);
          node = mynode.CreateNode(token, token.ToString());
          mynode.Token.UpdateRange(token);
          mynode.Nodes.Add(node);
          if (token.Type != TokenType.t1_10) {
            tree.Errors.Add(new ParseError("Unexpected token '"+ token.Text.Replace("\n", "")+"' found. Expected "+TokenType.t1_10, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
            return;
          }
          // As in the t1_10 branch of N1_9, end of input or one stray character follows.
          ParseN1_10X2(mynode);
          break;
        case TokenType.t1_9: 
          token = scanner.Scan(TokenType.t1_9);
          node = mynode.CreateNode(token, token.ToString());
          mynode.Token.UpdateRange(token);
          mynode.Nodes.Add(node);
          if (token.Type != TokenType.t1_9) {
            tree.Errors.Add(new ParseError("Unexpected token '"+ token.Text.Replace("\n", "")+"' found. Expected "+TokenType.t1_9, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
            return;
          }
          ParseN1_10(mynode);
          break;
      default :
      tree.Errors.Add(new ParseError("Unexpected token '"+ token.Text.Replace("\n", "")+"' found.", ErrorLevel.NotLL1Rule, 0, token.StartPos, token.StartPos, token.Length));
      break;
      }
      parent.Token.UpdateRange(mynode.Token);    
    }
    /// <summary>
    /// Last branching rule of the N1 chain, and both branches hand off to a terminal rule. t1_10
    /// leads to N1_10X2, where eof or x1 comes next. x1 leads to N1_10X1, where eof or t1_10 comes
    /// next, so a single t1_10 may still follow an x1.
    /// </summary>
    private void ParseN1_10(ParseNode parent) {
      Token token;
      ParseNode node;
      ParseNode mynode = parent.CreateNode(scanner.GetToken(TokenType.N1_10), "N1_10");
      parent.Nodes.Add(mynode);
      // The x1 branch here is the only route into N1_10X1 among these methods.
      token = scanner.LookAhead(TokenType.t1_10, TokenType.x1);
      switch (token.Type) {
        case TokenType.t1_10: 
          token = scanner.Scan(TokenType.t1_10);
          node = mynode.CreateNode(token, token.ToString());
          mynode.Token.UpdateRange(token);
          mynode.Nodes.Add(node);
          if (token.Type != TokenType.t1_10) {
            tree.Errors.Add(new ParseError("Unexpected token '"+ token.Text.Replace("\n", "")+"' found. Expected "+TokenType.t1_10, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
            return;
          }
          ParseN1_10X2(mynode);
          break;
        case TokenType.x1: 
          token = scanner.Scan(TokenType.x1);
          node = mynode.CreateNode(token, token.ToString());
          mynode.Token.UpdateRange(token);
          mynode.Nodes.Add(node);
          if (token.Type != TokenType.x1) {
            tree.Errors.Add(new ParseError("Unexpected token '"+ token.Text.Replace("\n", "")+"' found. Expected "+TokenType.x1, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
            return;
          }
          // Example: x1 t1_10 yields N1_10 > [x1, N1_10X1 > [t1_10]], and x1 eof yields N1_10 >
          // [x1, N1_10X1 > [eof]].
          ParseN1_10X1(mynode);
          break;
      default :
      tree.Errors.Add(new ParseError("Unexpected token '"+ token.Text.Replace("\n", "")+"' found.", ErrorLevel.NotLL1Rule, 0, token.StartPos, token.StartPos, token.Length));
      break;
      }
      parent.Token.UpdateRange(mynode.Token);    
    }
    /// <summary>
    /// Terminal rule: either branch scans one token and calls no further rule, so this chain stops
    /// here. Only the t1_10 branch can leave input after it, and this method does not check what
    /// follows.
    /// </summary>
    private void ParseN1_10X1(ParseNode parent) {
      Token token;
      ParseNode node;
      ParseNode mynode = parent.CreateNode(scanner.GetToken(TokenType.N1_10X1), "N1_10X1");
      parent.Nodes.Add(mynode);
      // eof is listed like any other token type, so end of input is consumed as a leaf and appears
      // in the tree.
      token = scanner.LookAhead(TokenType.eof, TokenType.t1_10);
      switch (token.Type) {
        case TokenType.eof: 
          token = scanner.Scan(TokenType.eof);
          node = mynode.CreateNode(token, token.ToString());
          mynode.Token.UpdateRange(token);
          mynode.Nodes.Add(node);
          if (token.Type != TokenType.eof) {
            tree.Errors.Add(new ParseError("Unexpected token '"+ token.Text.Replace("\n", "")+"' found. Expected "+TokenType.eof, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
            return;
          }
          // Nothing can follow eof, so the break goes straight to the parent range update.
          break;
        case TokenType.t1_10: 
          token = scanner.Scan(TokenType.t1_10);
          node = mynode.CreateNode(token, token.ToString());
          mynode.Token.UpdateRange(token);
          mynode.Nodes.Add(node);
          if (token.Type != TokenType.t1_10) {
            tree.Errors.Add(new ParseError("Unexpected token '"+ token.Text.Replace("\n", "")+"' found. Expected "+TokenType.t1_10, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
            return;
          }
          // Unlike the eof branch, the input may continue after this t1_10, and this method does
          // not read whatever comes next.
          break;
      default :
      tree.Errors.Add(new ParseError("Unexpected token '"+ token.Text.Replace("\n", "")+"' found.", ErrorLevel.NotLL1Rule, 0, token.StartPos, token.StartPos, token.Length));
      break;
      }
      parent.Token.UpdateRange(mynode.Token);    
    }
    /// <summary>
    /// Terminal rule reached from the t1_10 branches of N1_9, N1_9X and N1_10. It accepts eof or
    /// one x1 and calls no further rule, acting as the counterpart of N1_10X1 with x1 in place of
    /// t1_10.
    /// </summary>
    private void ParseN1_10X2(ParseNode parent) {
      Token token;
      ParseNode node;
      ParseNode mynode = parent.CreateNode(scanner.GetToken(TokenType.N1_10X2), "N1_10X2");
      parent.Nodes.Add(mynode);
      // If neither is next, for example a second t1_10, the default error is recorded and nothing
      // is consumed.
      token = scanner.LookAhead(TokenType.eof, TokenType.x1);
      switch (token.Type) {
        case TokenType.eof: 
          token = scanner.Scan(TokenType.eof);
          node = mynode.CreateNode(token, token.ToString());
          mynode.Token.UpdateRange(token);
          mynode.Nodes.Add(node);
          if (token.Type != TokenType.eof) {
            tree.Errors.Add(new ParseError("Unexpected token '"+ token.Text.Replace("\n", "")+"' found. Expected "+TokenType.eof, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
            return;
          }
          break;
        case TokenType.x1: 
          token = scanner.Scan(TokenType.x1);
          node = mynode.CreateNode(token, token.ToString());
          mynode.Token.UpdateRange(token);
          mynode.Nodes.Add(node);
          if (token.Type != TokenType.x1) {
            tree.Errors.Add(new ParseError("Unexpected token '"+ token.Text.Replace("\n", "")+"' found. Expected "+TokenType.x1, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
            return;
          }
          // x1 is the last token read on this path. None of the methods between here and N1_7
          // reads more input after their nested call returns.
          break;
      default :
      tree.Errors.Add(new ParseError("Unexpected token '"+ token.Text.Replace("\n", "")+"' found.", ErrorLevel.NotLL1Rule, 0, token.StartPos, token.StartPos, token.Length));
      break;
      }
      parent.Token.UpdateRange(mynode.Token);    
    }
    /// <summary>
    /// Entry to the N2 chain. Unlike the N1 rules it has no LookAhead and no alternatives, so t2 is
    /// required, and N2_1 is then parsed under the same node. Example: t2 t2_1 followed by N2_2's
    /// input builds Get2 &gt; [t2, N2_1 &gt; [t2_1, N2_2 &gt; ...]].
    /// </summary>
    private void ParseGet2(ParseNode parent) {
      Token token;
      ParseNode node;
      ParseNode mynode = parent.CreateNode(scanner.GetToken(TokenType.Get2), "Get2");
      parent.Nodes.Add(mynode);
      // Scan is called without a prior peek, so the type check below is the only guard that the
      // token is t2.
      token = scanner.Scan(TokenType.t2);
      node = mynode.CreateNode(token, token.ToString());
      mynode.Token.UpdateRange(token);
      mynode.Nodes.Add(node);
      // On a mismatch, N2_1 is never parsed, the Get2 node keeps only the wrong leaf, and the
      // parent's range is not widened.
      if (token.Type != TokenType.t2) {
         tree.Errors.Add(new ParseError("Unexpected token '"+ token.Text.Replace("\n", "")+"' found. Expected "+TokenType.t2, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
         return;
      }
      ParseN2_1(mynode);
      parent.Token.UpdateRange(mynode.Token);    
    }
    /// <summary>
    /// Same shape as N1_7, with x2 as the deferring token: t2_1 leads to N2_2, t2_2 skips to N2_3,
    /// and x2 leads to N2_1X. Each branch moves forward in the chain, so no path loops back to
    /// N2_1.
    /// </summary>
    private void ParseN2_1(ParseNode parent) {
      Token token;
      ParseNode node;
      ParseNode mynode = parent.CreateNode(scanner.GetToken(TokenType.N2_1), "N2_1");
      parent.Nodes.Add(mynode);
      // The default branch leaves this node empty while the t2 leaf stays on the Get2 node above.
      token = scanner.LookAhead(TokenType.t2_1, TokenType.t2_2, TokenType.x2);
      switch (token.Type) {
        case TokenType.t2_1: 
          token = scanner.Scan(TokenType.t2_1);
          node = mynode.CreateNode(token, token.ToString());
          mynode.Token.UpdateRange(token);
          mynode.Nodes.Add(node);
          if (token.Type != TokenType.t2_1) {
            tree.Errors.Add(new ParseError("Unexpected token '"+ token.Text.Replace("\n", "")+"' found. Expected "+TokenType.t2_1, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
            return;
          }
          ParseN2_2(mynode);
          break;
        case TokenType.t2_2: 
          token = scanner.Scan(TokenType.t2_2);
          node = mynode.CreateNode(token, token.ToString());
          mynode.Token.UpdateRange(token);
          mynode.Nodes.Add(node);
          if (token.Type != TokenType.t2_2) {
            tree.Errors.Add(new ParseError("Unexpected token '"+ token.Text.Replace("\n", "")+"' found. Expected "+TokenType.t2_2, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
            return;
          }
          ParseN2_3(mynode);
          break;
        case TokenType.x2: 
          token = scanner.Scan(TokenType.x2);
          node = mynode.CreateNode(token, token.ToString());
          mynode.Token.UpdateRange(token);
          mynode.Nodes.Add(node);
          if (token.Type != TokenType.x2) {
            tree.Errors.Add(new ParseError("Unexpected token '"+ token.Text.Replace("\n", "")+"' found. Expected "+TokenType.x2, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
            return;
          }
          // Example: x2 t2_2 followed by N2_3's input gives N2_1 > [x2, N2_1X > [t2_2, N2_3 >
          // ...]]. This is the same continuation as taking t2_2 directly, one level deeper.
          ParseN2_1X(mynode);
          break;
      default :
      tree.Errors.Add(new ParseError("Unexpected token '"+ token.Text.Replace("\n", "")+"' found.", ErrorLevel.NotLL1Rule, 0, token.StartPos, token.StartPos, token.Length));
      break;
      }
      parent.Token.UpdateRange(mynode.Token);    
    }
    /// <summary>
    /// Reached only after x2 in N2_1. It offers N2_1's two non-x2 choices in reverse order, t2_2
    /// leading to N2_3 and t2_1 to N2_2, so a second x2 goes to the default error.
    /// </summary>
    private void ParseN2_1X(ParseNode parent) {
      Token token;
      ParseNode node;
      ParseNode mynode = parent.CreateNode(scanner.GetToken(TokenType.N2_1X), "N2_1X");
      parent.Nodes.Add(mynode);
      token = scanner.LookAhead(TokenType.t2_2, TokenType.t2_1);
      switch (token.Type) {
        case TokenType.t2_2: 
          token = scanner.Scan(TokenType.t2_2);
          node = mynode.CreateNode(token, token.ToString());
          mynode.Token.UpdateRange(token);
          mynode.Nodes.Add(node);
          if (token.Type != TokenType.t2_2) {
            tree.Errors.Add(new ParseError("Unexpected token '"+ token.Text.Replace("\n", "")+"' found. Expected "+TokenType.t2_2, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
            return;
          }
          ParseN2_3(mynode);
          break;
        case TokenType.t2_1: 
          token = scanner.Scan(TokenType.t2_1);
          node = mynode.CreateNode(token, token.ToString());
          mynode.Token.UpdateRange(token);
          mynode.Nodes.Add(node);
          if (token.Type != TokenType.t2_1) {
            tree.Errors.Add(new ParseError("Unexpected token '"+ token.Text.Replace("\n", "")+"' found. Expected "+TokenType.t2_1, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
            return;
          }
          ParseN2_2(mynode);
          break;
      default :
      tree.Errors.Add(new ParseError("Unexpected token '"+ token.Text.Replace("\n", "")+"' found.", ErrorLevel.NotLL1Rule, 0, token.StartPos, token.StartPos, token.Length));
      break;
      }
      parent.Token.UpdateRange(mynode.Token);    
    }
    /// <summary>
    /// Same shape as N1_8, with x2: t2_2 leads to N2_3, t2_3 skips to N2_4, and x2 leads to N2_2X.
    /// It is called from the t2_1 branches of N2_1 and N2_1X.
    /// </summary>
    private void ParseN2_2(ParseNode parent) {
      Token token;
      ParseNode node;
      ParseNode mynode = parent.CreateNode(scanner.GetToken(TokenType.N2_2), "N2_2");
      parent.Nodes.Add(mynode);
      token = scanner.LookAhead(TokenType.t2_2, TokenType.t2_3, TokenType.x2);
      switch (token.Type) {
        case TokenType.t2_2: 
          token = scanner.Scan(TokenType.t2_2);
          node = mynode.CreateNode(token, token.ToString());
          mynode.Token.UpdateRange(token);
          mynode.Nodes.Add(node);
          if (token.Type != TokenType.t2_2) {
            tree.Errors.Add(new ParseError("Unexpected token '"+ token.Text.Replace("\n", "")+"' found. Expected "+TokenType.t2_2, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
            return;
          }
          ParseN2_3(mynode);
          break;
        case TokenType.t2_3: 
          token = scanner.Scan(TokenType.t2_3);
          node = mynode.CreateNode(token, token.ToString());
          mynode.Token.UpdateRange(token);
          mynode.Nodes.Add(node);
          if (token.Type != TokenType.t2_3) {
            tree.Errors.Add(new ParseError("Unexpected token '"+ token.Text.Replace("\n", "")+"' found. Expected "+TokenType.t2_3, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
            return;
          }
          ParseN2_4(mynode);
          break;
        case TokenType.x2: 
          token = scanner.Scan(TokenType.x2);
          node = mynode.CreateNode(token, token.ToString());
          mynode.Token.UpdateRange(token);
          mynode.Nodes.Add(node);
          if (token.Type != TokenType.x2) {
            tree.Errors.Add(new ParseError("Unexpected token '"+ token.Text.Replace("\n", "")+"' found. Expected "+TokenType.x2, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
            return;
          }
          // After x2, N2_2X accepts t2_3 or t2_2 and never returns to N2_2, so at most one x2 is
          // accepted at this level.
          ParseN2_2X(mynode);
          break;
      default :
      tree.Errors.Add(new ParseError("Unexpected token '"+ token.Text.Replace("\n", "")+"' found.", ErrorLevel.NotLL1Rule, 0, token.StartPos, token.StartPos, token.Length));
      break;
      }
      parent.Token.UpdateRange(mynode.Token);    
    }
    /// <summary>
    /// Reached only after x2 in N2_2. t2_3 leads to N2_4 and t2_2 to N2_3, the same follow-on rules
    /// as in N2_2. Example: x2 t2_3 followed by N2_4's input gives N2_2 &gt; [x2, N2_2X &gt; [t2_3,
    /// N2_4 &gt; ...]].
    /// </summary>
    private void ParseN2_2X(ParseNode parent) {
      Token token;
      ParseNode node;
      ParseNode mynode = parent.CreateNode(scanner.GetToken(TokenType.N2_2X), "N2_2X");
      parent.Nodes.Add(mynode);
      // As in each X rule here, the default error leaves this node without children while the x2
      // leaf is already in N2_2.
      token = scanner.LookAhead(TokenType.t2_3, TokenType.t2_2);
      switch (token.Type) {
        case TokenType.t2_3: 
          token = scanner.Scan(TokenType.t2_3);
          node = mynode.CreateNode(token, token.ToString());
          mynode.Token.UpdateRange(token);
          mynode.Nodes.Add(node);
          if (token.Type != TokenType.t2_3) {
            tree.Errors.Add(new ParseError("Unexpected token '"+ token.Text.Replace("\n", "")+"' found. Expected "+TokenType.t2_3, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
            return;
          }
          ParseN2_4(mynode);
          break;
        case TokenType.t2_2: 
          token = scanner.Scan(TokenType.t2_2);
          node = mynode.CreateNode(token, token.ToString());
          mynode.Token.UpdateRange(token);
          mynode.Nodes.Add(node);
          if (token.Type != TokenType.t2_2) {
            tree.Errors.Add(new ParseError("Unexpected token '"+ token.Text.Replace("\n", "")+"' found. Expected "+TokenType.t2_2, ErrorLevel.Structure, 0, token.StartPos, token.StartPos, token.Length));
            return;
          }
          ParseN2_3(mynode);
          break;
      default :
      tree.Errors.Add(new ParseError("Unexpected token '"+ token.Text.Replace("\n", "")+"' found.", ErrorLevel.NotLL1Rule, 0, token.StartPos, token.StartPos, token.Length));
      break;
      }
      parent.Token.UpdateRange(mynode.Token);    
    }
  #endregion
  }
}
