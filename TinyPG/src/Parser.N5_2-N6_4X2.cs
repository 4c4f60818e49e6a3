/*
 * Builds parse-tree nodes by recursive descent for two chains of rules: one over the t5_* types
 * and x5, starting at N5_2, and one over t6, the t6_* types and x6, starting at Get6. Every method
 * adds its own node under the caller's node and peeks at the next token with scanner.LookAhead to
 * pick an alternative. It then consumes that token with scanner.Scan as a leaf child and calls the
 * rule that alternative names. Each call goes either to a rule with a higher index or to the
 * rule's X variant, which itself only moves forward, so the descent always ends at N5_8X1, N5_8X2,
 * N6_4X1 or N6_4X2. Those rules scan one token and call nothing further. All methods share the
 * scanner's position and tree.Errors, where every problem is recorded as a ParseError; before a
 * normal return, each method passes its node's token to the parent's UpdateRange.
 */
using System;

namespace TinyPG
{
    public partial class Parser
    {
        /// <summary>
        /// Parses N5_2 by peeking at one token and taking one of three alternatives: t5_2 then
        /// N5_3, t5_3 then N5_4, or x5 then N5_2X, which chooses between those two. No method here
        /// calls it. From here the descent scans between 5 and 14 tokens. For example, t5_2 t5_4
        /// t5_6 t5_8 eof is a shortest accepted input. The longest alternates x5 with each of t5_2
        /// to t5_7 and ends x5 t5_8, nesting 14 rule nodes one inside the next.
        /// </summary>
        void ParseN5_2(ParseNode parent)
        {
            // t first holds the peeked token and is then replaced by the scanned one, so the
            // default error reports the peeked token while each Structure error reports the
            // scanned token.
            Token t;
            // Reused for the single leaf that each case creates; no case creates more than one
            // leaf.
            ParseNode node;

            // The node's token comes from scanner.GetToken for the rule's own type, not from the
            // input; it is widened afterwards through UpdateRange, first with the token scanned
            // here and then by each nested rule on its way back.
            ParseNode current = parent.CreateNode(scanner.GetToken(TokenType.N5_2), "N5_2");
            // Appended at once, after any leaf the caller added just before the call, so the
            // children of every node appear in input order.
            parent.Nodes.Add(current);

            // The type returned selects the case below; any type other than these three goes to
            // the default.
            t = scanner.LookAhead(TokenType.t5_2, TokenType.t5_3, TokenType.x5);
            switch (t.Type)
            {
                // The expected symbol at this step: consume it and continue one index up at N5_3.
                case TokenType.t5_2:
                    // N5_2 -> 't5_2' N5_3 
                    t = scanner.Scan(TokenType.t5_2);
                    // The leaf is labelled with t.ToString() rather than a rule name, and it is
                    // created before the type check, so even a token of the wrong type ends up in
                    // the tree.
                    node = current.CreateNode(t, t.ToString());

                    // Widens this node's token with the scanned token before its type is checked,
                    // so a wrong token still counts toward the node's range.
                    current.Token.UpdateRange(t);
                    current.Nodes.Add(node);
                    // The lookahead already reported t5_2, so this branch is taken only if Scan
                    // hands back a token of another type for the same position.
                    if (t.Type != TokenType.t5_2)
                    {
                        // Newlines are removed from the token text so the message stays on one
                        // line; the enum name is appended, giving text ending in "found. Expected
                        // t5_2", at Structure level.
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t5_2, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        // Returning here skips both the call to N5_3 and the final UpdateRange on
                        // the parent, so no deeper nodes are built and the parent's range is not
                        // widened by this node.
                        return;
                    }
                    // current, not parent, is passed on, so N5_3's node nests inside this one and
                    // an accepted input forms one deep chain of nodes.
                    this.ParseN5_3(current);
                    break;

                // With t5_3 first, the next rule is N5_4, one index past the N5_3 that the t5_2
                // case calls; t5_3 t5_4 puts an N5_4 node directly under N5_2, and no N5_3 node is
                // created.
                case TokenType.t5_3:
                    // N5_2 -> 't5_3' N5_4 
                    t = scanner.Scan(TokenType.t5_3);
                    node = current.CreateNode(t, t.ToString());

                    current.Token.UpdateRange(t);
                    current.Nodes.Add(node);
                    if (t.Type != TokenType.t5_3)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t5_3, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    // N5_4 next peeks at t5_4, t5_5 or x5.
                    this.ParseN5_4(current);
                    break;

                // x5 is taken as a leaf, and the choice between continuing at N5_3 or at N5_4
                // moves to N5_2X, which peeks at the token after it.
                case TokenType.x5:
                    // N5_2 -> 'x5' N5_2X 
                    t = scanner.Scan(TokenType.x5);
                    node = current.CreateNode(t, t.ToString());

                    current.Token.UpdateRange(t);
                    current.Nodes.Add(node);
                    if (t.Type != TokenType.x5)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.x5, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    // Example: x5 t5_2 continues at N5_3 and x5 t5_3 at N5_4; a second x5 right
                    // after this one reaches N5_2X's default and is reported there.
                    this.ParseN5_2X(current);
                    break;

                default:
                    // No alternative matched, so no Scan runs and this node stays in the tree with
                    // no children. ErrorLevel.NotLL1Rule marks this case. A failed Scan inside
                    // a chosen alternative uses ErrorLevel.Structure and names the expected type instead.
                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found.", ErrorLevel.NotLL1Rule, 0, t.StartPos, t.StartPos, t.Length));
                    break;
            }

            // Reached after every case that breaks, the default included, so the parent's range is
            // widened by this node even when no alternative matched.
            parent.Token.UpdateRange(current.Token);
        }

        /// <summary>
        /// Parses the rule N5_2 uses after scanning x5. It offers the same two forward moves as
        /// N5_2's first two cases, t5_3 to N5_4 and t5_2 to N5_3, but has no x5 case of its own.
        /// </summary>
        void ParseN5_2X(ParseNode parent)
        {
            Token t;
            ParseNode node;

            ParseNode current = parent.CreateNode(scanner.GetToken(TokenType.N5_2X), "N5_2X");
            parent.Nodes.Add(current);

            // x5 is not among the peeked types, so the input x5 x5 ends in the default case below.
            t = scanner.LookAhead(TokenType.t5_3, TokenType.t5_2);
            switch (t.Type)
            {
                // t5_3 after x5 continues at N5_4, the same next rule as N5_2's own t5_3 case.
                case TokenType.t5_3:
                    // N5_2X -> 't5_3' N5_4 
                    t = scanner.Scan(TokenType.t5_3);
                    node = current.CreateNode(t, t.ToString());

                    current.Token.UpdateRange(t);
                    current.Nodes.Add(node);
                    if (t.Type != TokenType.t5_3)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t5_3, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    this.ParseN5_4(current);
                    break;

                // t5_2 after x5 continues at N5_3. For x5 t5_2, the N5_2 node holds an x5 leaf and
                // this N5_2X node, and this node holds the t5_2 leaf and the N5_3 node.
                case TokenType.t5_2:
                    // N5_2X -> 't5_2' N5_3 
                    t = scanner.Scan(TokenType.t5_2);
                    node = current.CreateNode(t, t.ToString());

                    current.Token.UpdateRange(t);
                    current.Nodes.Add(node);
                    if (t.Type != TokenType.t5_2)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t5_2, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    this.ParseN5_3(current);
                    break;

                default:
                    // Reached for a repeated x5 or for any other type; unlike the Structure
                    // errors, the message carries no expected-type suffix.
                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found.", ErrorLevel.NotLL1Rule, 0, t.StartPos, t.StartPos, t.Length));
                    break;
            }

            // Control returns to N5_2, whose own final UpdateRange then carries the widened range
            // one level further up.
            parent.Token.UpdateRange(current.Token);
        }

        /// <summary>
        /// Same shape as N5_2, one index higher: t5_3 leads to N5_4, t5_4 to N5_5, and x5 to N5_3X.
        /// It is reached from the t5_2 cases of both N5_2 and N5_2X.
        /// </summary>
        void ParseN5_3(ParseNode parent)
        {
            Token t;
            ParseNode node;

            ParseNode current = parent.CreateNode(scanner.GetToken(TokenType.N5_3), "N5_3");
            parent.Nodes.Add(current);

            // t5_2 is not peeked here, so a repeated t5_2 t5_2 fails at this rule's default.
            t = scanner.LookAhead(TokenType.t5_3, TokenType.t5_4, TokenType.x5);
            switch (t.Type)
            {
                case TokenType.t5_3:
                    // N5_3 -> 't5_3' N5_4 
                    t = scanner.Scan(TokenType.t5_3);
                    node = current.CreateNode(t, t.ToString());

                    current.Token.UpdateRange(t);
                    current.Nodes.Add(node);
                    if (t.Type != TokenType.t5_3)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t5_3, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    this.ParseN5_4(current);
                    break;

                // t5_4 jumps to N5_5, so N5_4 does not appear on this path; t5_2 t5_4 from N5_2
                // gives N5_2 > N5_3 > N5_5.
                case TokenType.t5_4:
                    // N5_3 -> 't5_4' N5_5 
                    t = scanner.Scan(TokenType.t5_4);
                    node = current.CreateNode(t, t.ToString());

                    current.Token.UpdateRange(t);
                    current.Nodes.Add(node);
                    if (t.Type != TokenType.t5_4)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t5_4, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    this.ParseN5_5(current);
                    break;

                // As in N5_2, x5 hands the choice of the next rule to an X variant, here N5_3X.
                case TokenType.x5:
                    // N5_3 -> 'x5' N5_3X 
                    t = scanner.Scan(TokenType.x5);
                    node = current.CreateNode(t, t.ToString());

                    current.Token.UpdateRange(t);
                    current.Nodes.Add(node);
                    if (t.Type != TokenType.x5)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.x5, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    this.ParseN5_3X(current);
                    break;

                default:
                    // The reported token was none of t5_3, t5_4 or x5; no leaf and no deeper node
                    // is added under N5_3.
                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found.", ErrorLevel.NotLL1Rule, 0, t.StartPos, t.StartPos, t.Length));
                    break;
            }

            parent.Token.UpdateRange(current.Token);
        }

        /// <summary>
        /// Follows an x5 scanned by N5_3 and accepts t5_4, which continues at N5_5, or t5_3, which
        /// continues at N5_4.
        /// </summary>
        void ParseN5_3X(ParseNode parent)
        {
            Token t;
            ParseNode node;

            ParseNode current = parent.CreateNode(scanner.GetToken(TokenType.N5_3X), "N5_3X");
            parent.Nodes.Add(current);

            // Mirrors N5_2X one index higher: both listed types move forward, and x5 is absent.
            t = scanner.LookAhead(TokenType.t5_4, TokenType.t5_3);
            switch (t.Type)
            {
                // t5_4 after x5 jumps ahead, as N5_3's own t5_4 case does.
                case TokenType.t5_4:
                    // N5_3X -> 't5_4' N5_5 
                    t = scanner.Scan(TokenType.t5_4);
                    node = current.CreateNode(t, t.ToString());

                    current.Token.UpdateRange(t);
                    current.Nodes.Add(node);
                    if (t.Type != TokenType.t5_4)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t5_4, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    this.ParseN5_5(current);
                    break;

                // t5_3 after x5 continues one step up, as N5_3's own t5_3 case does.
                case TokenType.t5_3:
                    // N5_3X -> 't5_3' N5_4 
                    t = scanner.Scan(TokenType.t5_3);
                    node = current.CreateNode(t, t.ToString());

                    current.Token.UpdateRange(t);
                    current.Nodes.Add(node);
                    if (t.Type != TokenType.t5_3)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t5_3, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    this.ParseN5_4(current);
                    break;

                default:
                    // A second x5 after N5_3's x5 ends here.
                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found.", ErrorLevel.NotLL1Rule, 0, t.StartPos, t.StartPos, t.Length));
                    break;
            }

            parent.Token.UpdateRange(current.Token);
        }

        /// <summary>
        /// Parses N5_4, reached from the t5_3 cases of N5_2, N5_2X, N5_3 and N5_3X. Its
        /// alternatives are t5_4 to N5_5, t5_5 to N5_6, and x5 to N5_4X.
        /// </summary>
        void ParseN5_4(ParseNode parent)
        {
            Token t;
            ParseNode node;

            ParseNode current = parent.CreateNode(scanner.GetToken(TokenType.N5_4), "N5_4");
            parent.Nodes.Add(current);

            // The peeked set moves up one index from N5_3's: t5_4, t5_5 and x5.
            t = scanner.LookAhead(TokenType.t5_4, TokenType.t5_5, TokenType.x5);
            switch (t.Type)
            {
                case TokenType.t5_4:
                    // N5_4 -> 't5_4' N5_5 
                    t = scanner.Scan(TokenType.t5_4);
                    node = current.CreateNode(t, t.ToString());

                    current.Token.UpdateRange(t);
                    current.Nodes.Add(node);
                    if (t.Type != TokenType.t5_4)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t5_4, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    this.ParseN5_5(current);
                    break;

                // Example: from N5_2, t5_3 t5_5 gives N5_2 > N5_4 > N5_6, creating neither N5_3
                // nor N5_5.
                case TokenType.t5_5:
                    // N5_4 -> 't5_5' N5_6 
                    t = scanner.Scan(TokenType.t5_5);
                    node = current.CreateNode(t, t.ToString());

                    current.Token.UpdateRange(t);
                    current.Nodes.Add(node);
                    if (t.Type != TokenType.t5_5)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t5_5, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    this.ParseN5_6(current);
                    break;

                // x5 passes the choice between N5_5 and N5_6 to N5_4X.
                case TokenType.x5:
                    // N5_4 -> 'x5' N5_4X 
                    t = scanner.Scan(TokenType.x5);
                    node = current.CreateNode(t, t.ToString());

                    current.Token.UpdateRange(t);
                    current.Nodes.Add(node);
                    if (t.Type != TokenType.x5)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.x5, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    this.ParseN5_4X(current);
                    break;

                default:
                    // Reached when the token is none of t5_4, t5_5 or x5, for instance a t5_3
                    // following N5_3's t5_3.
                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found.", ErrorLevel.NotLL1Rule, 0, t.StartPos, t.StartPos, t.Length));
                    break;
            }

            parent.Token.UpdateRange(current.Token);
        }

        /// <summary>
        /// Follows an x5 scanned by N5_4 and accepts t5_5, which continues at N5_6, or t5_4, which
        /// continues at N5_5.
        /// </summary>
        void ParseN5_4X(ParseNode parent)
        {
            Token t;
            ParseNode node;

            ParseNode current = parent.CreateNode(scanner.GetToken(TokenType.N5_4X), "N5_4X");
            parent.Nodes.Add(current);

            // Only forward moves are peeked; x5 and t5_3 both fall to the default.
            t = scanner.LookAhead(TokenType.t5_5, TokenType.t5_4);
            switch (t.Type)
            {
                // t5_5 after x5 jumps to N5_6, the same target as N5_4's t5_5 case.
                case TokenType.t5_5:
                    // N5_4X -> 't5_5' N5_6 
                    t = scanner.Scan(TokenType.t5_5);
                    node = current.CreateNode(t, t.ToString());

                    current.Token.UpdateRange(t);
                    current.Nodes.Add(node);
                    if (t.Type != TokenType.t5_5)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t5_5, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    this.ParseN5_6(current);
                    break;

                // t5_4 after x5 continues at N5_5, the same target as N5_4's t5_4 case.
                case TokenType.t5_4:
                    // N5_4X -> 't5_4' N5_5 
                    t = scanner.Scan(TokenType.t5_4);
                    node = current.CreateNode(t, t.ToString());

                    current.Token.UpdateRange(t);
                    current.Nodes.Add(node);
                    if (t.Type != TokenType.t5_4)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t5_4, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    this.ParseN5_5(current);
                    break;

                default:
                    // Recorded at NotLL1Rule level with the peeked token's position and length.
                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found.", ErrorLevel.NotLL1Rule, 0, t.StartPos, t.StartPos, t.Length));
                    break;
            }

            parent.Token.UpdateRange(current.Token);
        }

        /// <summary>
        /// Parses N5_5, reached from the t5_4 cases of N5_3, N5_3X, N5_4 and N5_4X. Its
        /// alternatives are t5_5 to N5_6, t5_6 to N5_7, and x5 to N5_5X.
        /// </summary>
        void ParseN5_5(ParseNode parent)
        {
            Token t;
            ParseNode node;

            ParseNode current = parent.CreateNode(scanner.GetToken(TokenType.N5_5), "N5_5");
            parent.Nodes.Add(current);

            // Peeks at t5_5, t5_6 and x5; anything else is reported at the default.
            t = scanner.LookAhead(TokenType.t5_5, TokenType.t5_6, TokenType.x5);
            switch (t.Type)
            {
                case TokenType.t5_5:
                    // N5_5 -> 't5_5' N5_6 
                    t = scanner.Scan(TokenType.t5_5);
                    node = current.CreateNode(t, t.ToString());

                    current.Token.UpdateRange(t);
                    current.Nodes.Add(node);
                    if (t.Type != TokenType.t5_5)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t5_5, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    this.ParseN5_6(current);
                    break;

                // t5_6 jumps to N5_7, so N5_6 is left out of the tree on this path.
                case TokenType.t5_6:
                    // N5_5 -> 't5_6' N5_7 
                    t = scanner.Scan(TokenType.t5_6);
                    node = current.CreateNode(t, t.ToString());

                    current.Token.UpdateRange(t);
                    current.Nodes.Add(node);
                    if (t.Type != TokenType.t5_6)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t5_6, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    this.ParseN5_7(current);
                    break;

                // x5 hands the next step to N5_5X.
                case TokenType.x5:
                    // N5_5 -> 'x5' N5_5X 
                    t = scanner.Scan(TokenType.x5);
                    node = current.CreateNode(t, t.ToString());

                    current.Token.UpdateRange(t);
                    current.Nodes.Add(node);
                    if (t.Type != TokenType.x5)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.x5, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    this.ParseN5_5X(current);
                    break;

                default:
                    // A repeated t5_4 after N5_4's t5_4 lands here, since t5_4 is not peeked.
                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found.", ErrorLevel.NotLL1Rule, 0, t.StartPos, t.StartPos, t.Length));
                    break;
            }

            parent.Token.UpdateRange(current.Token);
        }

        /// <summary>
        /// Follows an x5 scanned by N5_5 and accepts t5_6, which continues at N5_7, or t5_5, which
        /// continues at N5_6.
        /// </summary>
        void ParseN5_5X(ParseNode parent)
        {
            Token t;
            ParseNode node;

            ParseNode current = parent.CreateNode(scanner.GetToken(TokenType.N5_5X), "N5_5X");
            parent.Nodes.Add(current);

            // As in the other X variants, x5 is not peeked, so x5 cannot be taken twice in a row.
            t = scanner.LookAhead(TokenType.t5_6, TokenType.t5_5);
            switch (t.Type)
            {
                // t5_6 after x5 jumps to N5_7.
                case TokenType.t5_6:
                    // N5_5X -> 't5_6' N5_7 
                    t = scanner.Scan(TokenType.t5_6);
                    node = current.CreateNode(t, t.ToString());

                    current.Token.UpdateRange(t);
                    current.Nodes.Add(node);
                    if (t.Type != TokenType.t5_6)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t5_6, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    this.ParseN5_7(current);
                    break;

                // t5_5 after x5 continues at N5_6.
                case TokenType.t5_5:
                    // N5_5X -> 't5_5' N5_6 
                    t = scanner.Scan(TokenType.t5_5);
                    node = current.CreateNode(t, t.ToString());

                    current.Token.UpdateRange(t);
                    current.Nodes.Add(node);
                    if (t.Type != TokenType.t5_5)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t5_5, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    this.ParseN5_6(current);
                    break;

                default:
                    // Nothing was scanned in this rule, so N5_5X keeps no children.
                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found.", ErrorLevel.NotLL1Rule, 0, t.StartPos, t.StartPos, t.Length));
                    break;
            }

            parent.Token.UpdateRange(current.Token);
        }

        /// <summary>
        /// Parses N5_6, reached from the t5_5 cases of N5_4, N5_4X, N5_5 and N5_5X. Its
        /// alternatives are t5_6 to N5_7, t5_7 to N5_8, and x5 to N5_6X.
        /// </summary>
        void ParseN5_6(ParseNode parent)
        {
            Token t;
            ParseNode node;

            ParseNode current = parent.CreateNode(scanner.GetToken(TokenType.N5_6), "N5_6");
            parent.Nodes.Add(current);

            // Peeks at t5_6, t5_7 and x5.
            t = scanner.LookAhead(TokenType.t5_6, TokenType.t5_7, TokenType.x5);
            switch (t.Type)
            {
                case TokenType.t5_6:
                    // N5_6 -> 't5_6' N5_7 
                    t = scanner.Scan(TokenType.t5_6);
                    node = current.CreateNode(t, t.ToString());

                    current.Token.UpdateRange(t);
                    current.Nodes.Add(node);
                    if (t.Type != TokenType.t5_6)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t5_6, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    this.ParseN5_7(current);
                    break;

                // t5_7 jumps straight to N5_8, which has only t5_8 and x5 alternatives; t5_3 t5_5
                // t5_7 from N5_2 reaches N5_8 after three tokens.
                case TokenType.t5_7:
                    // N5_6 -> 't5_7' N5_8 
                    t = scanner.Scan(TokenType.t5_7);
                    node = current.CreateNode(t, t.ToString());

                    current.Token.UpdateRange(t);
                    current.Nodes.Add(node);
                    if (t.Type != TokenType.t5_7)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t5_7, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    this.ParseN5_8(current);
                    break;

                // x5 passes the choice between N5_7 and N5_8 to N5_6X.
                case TokenType.x5:
                    // N5_6 -> 'x5' N5_6X 
                    t = scanner.Scan(TokenType.x5);
                    node = current.CreateNode(t, t.ToString());

                    current.Token.UpdateRange(t);
                    current.Nodes.Add(node);
                    if (t.Type != TokenType.x5)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.x5, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    this.ParseN5_6X(current);
                    break;

                default:
                    // Reached for any type other than the three peeked, and the error holds the
                    // peeked token.
                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found.", ErrorLevel.NotLL1Rule, 0, t.StartPos, t.StartPos, t.Length));
                    break;
            }

            parent.Token.UpdateRange(current.Token);
        }

        /// <summary>
        /// Follows an x5 scanned by N5_6 and accepts t5_7, which continues at N5_8, or t5_6, which
        /// continues at N5_7.
        /// </summary>
        void ParseN5_6X(ParseNode parent)
        {
            Token t;
            ParseNode node;

            ParseNode current = parent.CreateNode(scanner.GetToken(TokenType.N5_6X), "N5_6X");
            parent.Nodes.Add(current);

            // x5 is again absent from the peeked types.
            t = scanner.LookAhead(TokenType.t5_7, TokenType.t5_6);
            switch (t.Type)
            {
                // t5_7 after x5 jumps to N5_8.
                case TokenType.t5_7:
                    // N5_6X -> 't5_7' N5_8 
                    t = scanner.Scan(TokenType.t5_7);
                    node = current.CreateNode(t, t.ToString());

                    current.Token.UpdateRange(t);
                    current.Nodes.Add(node);
                    if (t.Type != TokenType.t5_7)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t5_7, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    this.ParseN5_8(current);
                    break;

                // t5_6 after x5 continues at N5_7.
                case TokenType.t5_6:
                    // N5_6X -> 't5_6' N5_7 
                    t = scanner.Scan(TokenType.t5_6);
                    node = current.CreateNode(t, t.ToString());

                    current.Token.UpdateRange(t);
                    current.Nodes.Add(node);
                    if (t.Type != TokenType.t5_6)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t5_6, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    this.ParseN5_7(current);
                    break;

                default:
                    // A second x5 after N5_6's x5 ends here.
                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found.", ErrorLevel.NotLL1Rule, 0, t.StartPos, t.StartPos, t.Length));
                    break;
            }

            parent.Token.UpdateRange(current.Token);
        }

        /// <summary>
        /// Parses N5_7. Its second alternative differs from the earlier N5 rules: t5_8 leads to
        /// N5_8X2, the rule N5_8 itself uses after t5_8, rather than to an N5 rule two steps on.
        /// Its other alternatives are t5_7 to N5_8 and x5 to N5_7X.
        /// </summary>
        void ParseN5_7(ParseNode parent)
        {
            Token t;
            ParseNode node;

            ParseNode current = parent.CreateNode(scanner.GetToken(TokenType.N5_7), "N5_7");
            parent.Nodes.Add(current);

            // t5_8 is the highest t5 type that any rule here peeks at.
            t = scanner.LookAhead(TokenType.t5_7, TokenType.t5_8, TokenType.x5);
            switch (t.Type)
            {
                case TokenType.t5_7:
                    // N5_7 -> 't5_7' N5_8 
                    t = scanner.Scan(TokenType.t5_7);
                    node = current.CreateNode(t, t.ToString());

                    current.Token.UpdateRange(t);
                    current.Nodes.Add(node);
                    if (t.Type != TokenType.t5_7)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t5_7, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    this.ParseN5_8(current);
                    break;

                // Example: from N5_5, t5_6 t5_8 eof gives N5_5 > N5_7 > N5_8X2 holding an eof
                // leaf, and neither N5_6 nor N5_8 is created.
                case TokenType.t5_8:
                    // N5_7 -> 't5_8' N5_8X2 
                    t = scanner.Scan(TokenType.t5_8);
                    node = current.CreateNode(t, t.ToString());

                    current.Token.UpdateRange(t);
                    current.Nodes.Add(node);
                    if (t.Type != TokenType.t5_8)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t5_8, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    this.ParseN5_8X2(current);
                    break;

                // x5 defers the choice between N5_8 and N5_8X2 to N5_7X.
                case TokenType.x5:
                    // N5_7 -> 'x5' N5_7X 
                    t = scanner.Scan(TokenType.x5);
                    node = current.CreateNode(t, t.ToString());

                    current.Token.UpdateRange(t);
                    current.Nodes.Add(node);
                    if (t.Type != TokenType.x5)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.x5, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    this.ParseN5_7X(current);
                    break;

                default:
                    // Reached for any type other than t5_7, t5_8 or x5.
                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found.", ErrorLevel.NotLL1Rule, 0, t.StartPos, t.StartPos, t.Length));
                    break;
            }

            parent.Token.UpdateRange(current.Token);
        }

        /// <summary>
        /// Parses N5_7X. N5_7 calls it only after 'x5'.
        /// </summary>
        void ParseN5_7X(ParseNode parent)
        {
            Token t;
            ParseNode node;

            ParseNode current = parent.CreateNode(scanner.GetToken(TokenType.N5_7X), "N5_7X");
            parent.Nodes.Add(current);

            // Only t5_8 and t5_7 are peeked, so a second x5 after N5_7's x5 goes to the default.
            t = scanner.LookAhead(TokenType.t5_8, TokenType.t5_7);
            switch (t.Type)
            {
                // t5_8 after x5 ends the chain through N5_8X2; x5 t5_8 eof from N5_7 gives N5_7 >
                // N5_7X > N5_8X2.
                case TokenType.t5_8:
                    // N5_7X -> 't5_8' N5_8X2 
                    t = scanner.Scan(TokenType.t5_8);
                    node = current.CreateNode(t, t.ToString());

                    current.Token.UpdateRange(t);
                    current.Nodes.Add(node);
                    if (t.Type != TokenType.t5_8)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t5_8, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    // As in N5_7's own 't5_8' alternative, N5_8X2 follows.
                    this.ParseN5_8X2(current);
                    break;

                // t5_7 after x5 continues at N5_8, where one more x5 is still allowed.
                case TokenType.t5_7:
                    // N5_7X -> 't5_7' N5_8 
                    t = scanner.Scan(TokenType.t5_7);
                    node = current.CreateNode(t, t.ToString());

                    current.Token.UpdateRange(t);
                    current.Nodes.Add(node);
                    if (t.Type != TokenType.t5_7)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t5_7, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    this.ParseN5_8(current);
                    break;

                default:
                    // The error has no expected-type suffix, unlike the Structure errors in the
                    // two cases above.
                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found.", ErrorLevel.NotLL1Rule, 0, t.StartPos, t.StartPos, t.Length));
                    break;
            }

            parent.Token.UpdateRange(current.Token);
        }

        /// <summary>
        /// Parses N5_8, reached from the t5_7 cases of N5_6, N5_6X, N5_7 and N5_7X. Unlike the
        /// earlier N5 rules, it has two alternatives and no jump ahead: t5_8 leads to N5_8X2, and
        /// x5 to N5_8X1.
        /// </summary>
        void ParseN5_8(ParseNode parent)
        {
            Token t;
            ParseNode node;

            ParseNode current = parent.CreateNode(scanner.GetToken(TokenType.N5_8), "N5_8");
            parent.Nodes.Add(current);

            // Only two types are peeked; a t5_7 or a repeated t5_8 both reach the default.
            t = scanner.LookAhead(TokenType.t5_8, TokenType.x5);
            switch (t.Type)
            {
                // After t5_8, N5_8X2 accepts either eof or one x5 and then stops.
                case TokenType.t5_8:
                    // N5_8 -> 't5_8' N5_8X2 
                    t = scanner.Scan(TokenType.t5_8);
                    node = current.CreateNode(t, t.ToString());

                    current.Token.UpdateRange(t);
                    current.Nodes.Add(node);
                    if (t.Type != TokenType.t5_8)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t5_8, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    this.ParseN5_8X2(current);
                    break;

                // After x5, N5_8X1 accepts eof or t5_8, so x5 eof and x5 t5_8 both end the chain.
                case TokenType.x5:
                    // N5_8 -> 'x5' N5_8X1 
                    t = scanner.Scan(TokenType.x5);
                    node = current.CreateNode(t, t.ToString());

                    current.Token.UpdateRange(t);
                    current.Nodes.Add(node);
                    if (t.Type != TokenType.x5)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.x5, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    this.ParseN5_8X1(current);
                    break;

                default:
                    // Reports the peeked token, which was neither t5_8 nor x5.
                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found.", ErrorLevel.NotLL1Rule, 0, t.StartPos, t.StartPos, t.Length));
                    break;
            }

            parent.Token.UpdateRange(current.Token);
        }

        /// <summary>
        /// Ends the N5 chain after N5_8's x5 by scanning eof or t5_8 as a single leaf and calling
        /// no further rule. Example: x5 eof gives N5_8 &gt; x5 leaf and N5_8X1 &gt; eof leaf.
        /// </summary>
        void ParseN5_8X1(ParseNode parent)
        {
            Token t;
            ParseNode node;

            ParseNode current = parent.CreateNode(scanner.GetToken(TokenType.N5_8X1), "N5_8X1");
            parent.Nodes.Add(current);

            // eof is offered to LookAhead like any other type, so the end of input is a valid
            // choice here and is scanned as a leaf.
            t = scanner.LookAhead(TokenType.eof, TokenType.t5_8);
            switch (t.Type)
            {
                case TokenType.eof:
                    // N5_8X1 -> 'eof' 
                    t = scanner.Scan(TokenType.eof);
                    node = current.CreateNode(t, t.ToString());

                    current.Token.UpdateRange(t);
                    current.Nodes.Add(node);
                    if (t.Type != TokenType.eof)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.eof, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    // No rule follows eof, so this case just leaves the switch.
                    break;

                case TokenType.t5_8:
                    // N5_8X1 -> 't5_8' 
                    t = scanner.Scan(TokenType.t5_8);
                    node = current.CreateNode(t, t.ToString());

                    current.Token.UpdateRange(t);
                    current.Nodes.Add(node);
                    if (t.Type != TokenType.t5_8)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t5_8, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    // After t5_8 no eof is scanned in this rule, so any token that follows is not
                    // read here.
                    break;

                default:
                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found.", ErrorLevel.NotLL1Rule, 0, t.StartPos, t.StartPos, t.Length));
                    // A second x5 also lands here, so N5_8 cannot take x5 twice in a row.
                    break;
            }

            // parent is N5_8's node; N5_8 is the caller that passes it.
            parent.Token.UpdateRange(current.Token);
        }

        /// <summary>
        /// Parses N5_8X2, which N5_7, N5_7X and N5_8 reach after 't5_8': the end of input, or one
        /// more character before it.
        /// </summary>
        void ParseN5_8X2(ParseNode parent)
        {
            Token t;
            ParseNode node;

            ParseNode current = parent.CreateNode(scanner.GetToken(TokenType.N5_8X2), "N5_8X2");
            parent.Nodes.Add(current);

            // t5_8 is not peeked, so t5_8 t5_8 at N5_8 ends at this rule's default.
            t = scanner.LookAhead(TokenType.eof, TokenType.x5);
            switch (t.Type)
            {
                // eof reached directly after t5_8 ends the N5 chain in the simplest way.
                case TokenType.eof:
                    // N5_8X2 -> 'eof' 
                    t = scanner.Scan(TokenType.eof);
                    node = current.CreateNode(t, t.ToString());

                    current.Token.UpdateRange(t);
                    current.Nodes.Add(node);
                    if (t.Type != TokenType.eof)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.eof, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    break;

                // After the x5 is scanned, no eof is read here either; this case only takes the x5
                // leaf.
                case TokenType.x5:
                    // N5_8X2 -> 'x5' 
                    t = scanner.Scan(TokenType.x5);
                    node = current.CreateNode(t, t.ToString());

                    current.Token.UpdateRange(t);
                    current.Nodes.Add(node);
                    if (t.Type != TokenType.x5)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.x5, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    break;

                default:
                    // Reports whatever followed t5_8 when it was neither eof nor x5.
                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found.", ErrorLevel.NotLL1Rule, 0, t.StartPos, t.StartPos, t.Length));
                    break;
            }

            // Widens the range of the N5_7, N5_7X or N5_8 node that called this rule.
            parent.Token.UpdateRange(current.Token);
        }

        /// <summary>
        /// Parses Get6, the sixth component: 't6' and then the chain of N6 rules, one for each
        /// letter of its code.
        /// </summary>
        void ParseGet6(ParseNode parent)
        {
            Token t;
            ParseNode node;

            // The node is added before t6 is read, so a missing t6 still leaves a Get6 node in the
            // tree holding a leaf for the wrong token.
            ParseNode current = parent.CreateNode(scanner.GetToken(TokenType.Get6), "Get6");
            parent.Nodes.Add(current);

            // Get6 -> 't6' N6_1 
            t = scanner.Scan(TokenType.t6);
            // Get6 has a single alternative, so it scans t6 directly without a lookahead, and the
            // leaf is added before the type is checked.
            node = current.CreateNode(t, t.ToString());

            current.Token.UpdateRange(t);
            current.Nodes.Add(node);
            // Here the check is the only guard, since no lookahead came first; any token other
            // than t6 is reported at Structure level with "Expected t6".
            if (t.Type != TokenType.t6)
            {
                tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t6, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                // Returning skips N6_1 and the final UpdateRange, so nothing of the N6 chain is
                // parsed after a missing t6.
                return;
            }
            // From here Get6 scans between 4 and 9 tokens: t6 t6_2 t6_4 eof is a shortest accepted
            // input, and t6 x6 t6_1 x6 t6_2 x6 t6_3 x6 t6_4 a longest.
            this.ParseN6_1(current);

            // Runs only when t6 was found.
            parent.Token.UpdateRange(current.Token);
        }

        /// <summary>
        /// Parses N6_1: letter 1, letter 2 when letter 1 is left out, or any character and then
        /// N6_1X.
        /// </summary>
        void ParseN6_1(ParseNode parent)
        {
            Token t;
            ParseNode node;

            ParseNode current = parent.CreateNode(scanner.GetToken(TokenType.N6_1), "N6_1");
            parent.Nodes.Add(current);

            // x6 plays the role here that x5 plays in the N5 rules; t6_3 and t6_4 are not peeked,
            // so they reach the default.
            t = scanner.LookAhead(TokenType.t6_1, TokenType.t6_2, TokenType.x6);
            switch (t.Type)
            {
                // t6_1 continues one step up at N6_2.
                case TokenType.t6_1:
                    // N6_1 -> 't6_1' N6_2 
                    t = scanner.Scan(TokenType.t6_1);
                    node = current.CreateNode(t, t.ToString());

                    current.Token.UpdateRange(t);
                    current.Nodes.Add(node);
                    if (t.Type != TokenType.t6_1)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t6_1, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    this.ParseN6_2(current);
                    break;

                // t6_2 jumps to N6_3; t6 t6_2 t6_4 eof gives Get6 > N6_1 > N6_3 > N6_4X2, and no
                // N6_2 or N6_4 node is created.
                case TokenType.t6_2:
                    // N6_1 -> 't6_2' N6_3 
                    t = scanner.Scan(TokenType.t6_2);
                    node = current.CreateNode(t, t.ToString());

                    current.Token.UpdateRange(t);
                    current.Nodes.Add(node);
                    if (t.Type != TokenType.t6_2)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t6_2, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    this.ParseN6_3(current);
                    break;

                // x6 passes the choice between N6_2 and N6_3 to N6_1X.
                case TokenType.x6:
                    // N6_1 -> 'x6' N6_1X 
                    t = scanner.Scan(TokenType.x6);
                    node = current.CreateNode(t, t.ToString());

                    current.Token.UpdateRange(t);
                    current.Nodes.Add(node);
                    if (t.Type != TokenType.x6)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.x6, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    this.ParseN6_1X(current);
                    break;

                default:
                    // Reached for any type other than t6_1, t6_2 or x6, including a missing first
                    // letter followed directly by t6_3.
                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found.", ErrorLevel.NotLL1Rule, 0, t.StartPos, t.StartPos, t.Length));
                    break;
            }

            // Widens the Get6 node; Get6 then passes the range one level further up.
            parent.Token.UpdateRange(current.Token);
        }

        /// <summary>
        /// Parses N6_1X, reached after 'x6' at letter 1: the next letter when the character
        /// replaced letter 1, or letter 1 itself when it was a stray one.
        /// </summary>
        void ParseN6_1X(ParseNode parent)
        {
            Token t;
            ParseNode node;

            ParseNode current = parent.CreateNode(scanner.GetToken(TokenType.N6_1X), "N6_1X");
            parent.Nodes.Add(current);

            // x6 is not peeked, so x6 x6 after t6 ends at this rule's default.
            t = scanner.LookAhead(TokenType.t6_2, TokenType.t6_1);
            switch (t.Type)
            {
                // t6_2 after x6 jumps to N6_3.
                case TokenType.t6_2:
                    // N6_1X -> 't6_2' N6_3 
                    t = scanner.Scan(TokenType.t6_2);
                    node = current.CreateNode(t, t.ToString());

                    current.Token.UpdateRange(t);
                    current.Nodes.Add(node);
                    if (t.Type != TokenType.t6_2)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t6_2, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    this.ParseN6_3(current);
                    break;

                // t6_1 after x6 continues at N6_2; t6 x6 t6_1 nests N6_1 > N6_1X > N6_2.
                case TokenType.t6_1:
                    // N6_1X -> 't6_1' N6_2 
                    t = scanner.Scan(TokenType.t6_1);
                    node = current.CreateNode(t, t.ToString());

                    current.Token.UpdateRange(t);
                    current.Nodes.Add(node);
                    if (t.Type != TokenType.t6_1)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t6_1, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    this.ParseN6_2(current);
                    break;

                default:
                    // The error holds the peeked token, with no expected type named.
                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found.", ErrorLevel.NotLL1Rule, 0, t.StartPos, t.StartPos, t.Length));
                    break;
            }

            parent.Token.UpdateRange(current.Token);
        }

        /// <summary>
        /// Parses N6_2: letter 2, letter 3 when letter 2 is left out, or any character and then
        /// N6_2X.
        /// </summary>
        void ParseN6_2(ParseNode parent)
        {
            Token t;
            ParseNode node;

            ParseNode current = parent.CreateNode(scanner.GetToken(TokenType.N6_2), "N6_2");
            parent.Nodes.Add(current);

            // Peeks at t6_2, t6_3 and x6; t6_1 is not among them, so a repeated t6_1 fails here.
            t = scanner.LookAhead(TokenType.t6_2, TokenType.t6_3, TokenType.x6);
            switch (t.Type)
            {
                // Reached from the t6_1 cases of N6_1 and N6_1X; t6_2 continues at N6_3.
                case TokenType.t6_2:
                    // N6_2 -> 't6_2' N6_3 
                    t = scanner.Scan(TokenType.t6_2);
                    node = current.CreateNode(t, t.ToString());

                    current.Token.UpdateRange(t);
                    current.Nodes.Add(node);
                    if (t.Type != TokenType.t6_2)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t6_2, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    this.ParseN6_3(current);
                    break;

                // t6_3 jumps to N6_4, which has no jump-ahead alternative of its own.
                case TokenType.t6_3:
                    // N6_2 -> 't6_3' N6_4 
                    t = scanner.Scan(TokenType.t6_3);
                    node = current.CreateNode(t, t.ToString());

                    current.Token.UpdateRange(t);
                    current.Nodes.Add(node);
                    if (t.Type != TokenType.t6_3)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t6_3, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    this.ParseN6_4(current);
                    break;

                // x6 passes the choice between N6_3 and N6_4 to N6_2X.
                case TokenType.x6:
                    // N6_2 -> 'x6' N6_2X 
                    t = scanner.Scan(TokenType.x6);
                    node = current.CreateNode(t, t.ToString());

                    current.Token.UpdateRange(t);
                    current.Nodes.Add(node);
                    if (t.Type != TokenType.x6)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.x6, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    this.ParseN6_2X(current);
                    break;

                default:
                    // Reached for any type other than the three peeked.
                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found.", ErrorLevel.NotLL1Rule, 0, t.StartPos, t.StartPos, t.Length));
                    break;
            }

            parent.Token.UpdateRange(current.Token);
        }

        /// <summary>
        /// Parses N6_2X, reached after 'x6' at letter 2: the next letter when the character
        /// replaced letter 2, or letter 2 itself when it was a stray one.
        /// </summary>
        void ParseN6_2X(ParseNode parent)
        {
            Token t;
            ParseNode node;

            ParseNode current = parent.CreateNode(scanner.GetToken(TokenType.N6_2X), "N6_2X");
            parent.Nodes.Add(current);

            // Only forward moves are peeked; a second x6 goes to the default.
            t = scanner.LookAhead(TokenType.t6_3, TokenType.t6_2);
            switch (t.Type)
            {
                // t6_3 after x6 jumps to N6_4.
                case TokenType.t6_3:
                    // N6_2X -> 't6_3' N6_4 
                    t = scanner.Scan(TokenType.t6_3);
                    node = current.CreateNode(t, t.ToString());

                    current.Token.UpdateRange(t);
                    current.Nodes.Add(node);
                    if (t.Type != TokenType.t6_3)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t6_3, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    this.ParseN6_4(current);
                    break;

                // t6_2 after x6 continues at N6_3.
                case TokenType.t6_2:
                    // N6_2X -> 't6_2' N6_3 
                    t = scanner.Scan(TokenType.t6_2);
                    node = current.CreateNode(t, t.ToString());

                    current.Token.UpdateRange(t);
                    current.Nodes.Add(node);
                    if (t.Type != TokenType.t6_2)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t6_2, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    this.ParseN6_3(current);
                    break;

                default:
                    // Nothing was scanned in this rule, so N6_2X keeps no children.
                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found.", ErrorLevel.NotLL1Rule, 0, t.StartPos, t.StartPos, t.Length));
                    break;
            }

            parent.Token.UpdateRange(current.Token);
        }

        /// <summary>
        /// Parses N6_3: letter 3, letter 4 when letter 3 is left out, or any character and then
        /// N6_3X.
        /// </summary>
        void ParseN6_3(ParseNode parent)
        {
            Token t;
            ParseNode node;

            ParseNode current = parent.CreateNode(scanner.GetToken(TokenType.N6_3), "N6_3");
            parent.Nodes.Add(current);

            // Reached from the t6_2 cases of N6_1, N6_1X, N6_2 and N6_2X; it peeks at t6_3, t6_4
            // and x6.
            t = scanner.LookAhead(TokenType.t6_3, TokenType.t6_4, TokenType.x6);
            switch (t.Type)
            {
                // t6_3 continues at N6_4, where t6_4 or x6 comes next.
                case TokenType.t6_3:
                    // N6_3 -> 't6_3' N6_4 
                    t = scanner.Scan(TokenType.t6_3);
                    node = current.CreateNode(t, t.ToString());

                    current.Token.UpdateRange(t);
                    current.Nodes.Add(node);
                    if (t.Type != TokenType.t6_3)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t6_3, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    this.ParseN6_4(current);
                    break;

                // As in N5_7, the jump-ahead case goes to the closing rule N6_4X2 rather than to a
                // rule two steps on; t6_4 eof here ends the chain.
                case TokenType.t6_4:
                    // N6_3 -> 't6_4' N6_4X2 
                    t = scanner.Scan(TokenType.t6_4);
                    node = current.CreateNode(t, t.ToString());

                    current.Token.UpdateRange(t);
                    current.Nodes.Add(node);
                    if (t.Type != TokenType.t6_4)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t6_4, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    this.ParseN6_4X2(current);
                    break;

                // x6 passes the choice between N6_4 and N6_4X2 to N6_3X.
                case TokenType.x6:
                    // N6_3 -> 'x6' N6_3X 
                    t = scanner.Scan(TokenType.x6);
                    node = current.CreateNode(t, t.ToString());

                    current.Token.UpdateRange(t);
                    current.Nodes.Add(node);
                    if (t.Type != TokenType.x6)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.x6, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    this.ParseN6_3X(current);
                    break;

                default:
                    // Reports a token that was none of t6_3, t6_4 or x6.
                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found.", ErrorLevel.NotLL1Rule, 0, t.StartPos, t.StartPos, t.Length));
                    break;
            }

            parent.Token.UpdateRange(current.Token);
        }

        /// <summary>
        /// Parses N6_3X, reached after 'x6' at letter 3: the next letter when the character
        /// replaced letter 3, or letter 3 itself when it was a stray one.
        /// </summary>
        void ParseN6_3X(ParseNode parent)
        {
            Token t;
            ParseNode node;

            ParseNode current = parent.CreateNode(scanner.GetToken(TokenType.N6_3X), "N6_3X");
            parent.Nodes.Add(current);

            // t6_4 and t6_3 are the only peeked types; x6 x6 ends at the default.
            t = scanner.LookAhead(TokenType.t6_4, TokenType.t6_3);
            switch (t.Type)
            {
                // t6_4 after x6 ends the chain through N6_4X2, which scans eof or x6.
                case TokenType.t6_4:
                    // N6_3X -> 't6_4' N6_4X2 
                    t = scanner.Scan(TokenType.t6_4);
                    node = current.CreateNode(t, t.ToString());

                    current.Token.UpdateRange(t);
                    current.Nodes.Add(node);
                    if (t.Type != TokenType.t6_4)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t6_4, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    this.ParseN6_4X2(current);
                    break;

                // t6_3 after x6 continues at N6_4, where one more x6 is still allowed.
                case TokenType.t6_3:
                    // N6_3X -> 't6_3' N6_4 
                    t = scanner.Scan(TokenType.t6_3);
                    node = current.CreateNode(t, t.ToString());

                    current.Token.UpdateRange(t);
                    current.Nodes.Add(node);
                    if (t.Type != TokenType.t6_3)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t6_3, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    this.ParseN6_4(current);
                    break;

                default:
                    // A second x6 after N6_3's x6 lands here.
                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found.", ErrorLevel.NotLL1Rule, 0, t.StartPos, t.StartPos, t.Length));
                    break;
            }

            parent.Token.UpdateRange(current.Token);
        }

        /// <summary>
        /// Parses N6_4, the last letter: 't6_4' leads to N6_4X2 and 'x6' to N6_4X1.
        /// </summary>
        void ParseN6_4(ParseNode parent)
        {
            Token t;
            ParseNode node;

            ParseNode current = parent.CreateNode(scanner.GetToken(TokenType.N6_4), "N6_4");
            parent.Nodes.Add(current);

            // Two types only: N6_4 has no jump ahead and cannot step back, so a t6_3 or a repeated
            // t6_3 reaches the default.
            t = scanner.LookAhead(TokenType.t6_4, TokenType.x6);
            switch (t.Type)
            {
                // Reached from the t6_3 cases of N6_2, N6_2X, N6_3 and N6_3X; t6_4 is followed by
                // eof or one x6 in N6_4X2.
                case TokenType.t6_4:
                    // N6_4 -> 't6_4' N6_4X2 
                    t = scanner.Scan(TokenType.t6_4);
                    node = current.CreateNode(t, t.ToString());

                    current.Token.UpdateRange(t);
                    current.Nodes.Add(node);
                    if (t.Type != TokenType.t6_4)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t6_4, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    this.ParseN6_4X2(current);
                    break;

                // x6 is followed by eof or t6_4 in N6_4X1.
                case TokenType.x6:
                    // N6_4 -> 'x6' N6_4X1 
                    t = scanner.Scan(TokenType.x6);
                    node = current.CreateNode(t, t.ToString());

                    current.Token.UpdateRange(t);
                    current.Nodes.Add(node);
                    if (t.Type != TokenType.x6)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.x6, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    this.ParseN6_4X1(current);
                    break;

                default:
                    // Reports the peeked token, which was neither t6_4 nor x6.
                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found.", ErrorLevel.NotLL1Rule, 0, t.StartPos, t.StartPos, t.Length));
                    break;
            }

            parent.Token.UpdateRange(current.Token);
        }

        /// <summary>
        /// Parses N6_4X1, reached after 'x6' at the last letter: the end of input, or the last
        /// letter after one stray character.
        /// </summary>
        void ParseN6_4X1(ParseNode parent)
        {
            Token t;
            ParseNode node;

            ParseNode current = parent.CreateNode(scanner.GetToken(TokenType.N6_4X1), "N6_4X1");
            parent.Nodes.Add(current);

            // eof is listed as a choice, so the input may end right after N6_4's x6.
            t = scanner.LookAhead(TokenType.eof, TokenType.t6_4);
            switch (t.Type)
            {
                // eof is scanned as a leaf, and no rule follows it.
                case TokenType.eof:
                    // N6_4X1 -> 'eof' 
                    t = scanner.Scan(TokenType.eof);
                    node = current.CreateNode(t, t.ToString());

                    current.Token.UpdateRange(t);
                    current.Nodes.Add(node);
                    if (t.Type != TokenType.eof)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.eof, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    break;

                // After t6_4 no eof is scanned in this rule, so any token that follows is not read
                // here.
                case TokenType.t6_4:
                    // N6_4X1 -> 't6_4' 
                    t = scanner.Scan(TokenType.t6_4);
                    node = current.CreateNode(t, t.ToString());

                    current.Token.UpdateRange(t);
                    current.Nodes.Add(node);
                    if (t.Type != TokenType.t6_4)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t6_4, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    break;

                default:
                    // A second x6 lands here as well, so N6_4 cannot take two x6 in a row.
                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found.", ErrorLevel.NotLL1Rule, 0, t.StartPos, t.StartPos, t.Length));
                    break;
            }

            // parent is N6_4's node, since N6_4 is the caller that passes it.
            parent.Token.UpdateRange(current.Token);
        }

        /// <summary>
        /// Parses N6_4X2, reached after the last letter: the end of input, or one more character
        /// before it.
        /// </summary>
        void ParseN6_4X2(ParseNode parent)
        {
            Token t;
            ParseNode node;

            ParseNode current = parent.CreateNode(scanner.GetToken(TokenType.N6_4X2), "N6_4X2");
            parent.Nodes.Add(current);

            // t6_4 is not peeked, so a repeated t6_4 at the end reaches the default.
            t = scanner.LookAhead(TokenType.eof, TokenType.x6);
            switch (t.Type)
            {
                // eof right after the last letter closes the N6 chain; t6 t6_1 t6_2 t6_3 t6_4 eof
                // runs every N6 rule from N6_1 to N6_4 before arriving here.
                case TokenType.eof:
                    // N6_4X2 -> 'eof' 
                    t = scanner.Scan(TokenType.eof);
                    node = current.CreateNode(t, t.ToString());

                    current.Token.UpdateRange(t);
                    current.Nodes.Add(node);
                    if (t.Type != TokenType.eof)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.eof, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    break;

                // Only the x6 leaf is taken; no eof is read after it in this rule.
                case TokenType.x6:
                    // N6_4X2 -> 'x6' 
                    t = scanner.Scan(TokenType.x6);
                    node = current.CreateNode(t, t.ToString());

                    current.Token.UpdateRange(t);
                    current.Nodes.Add(node);
                    if (t.Type != TokenType.x6)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.x6, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    break;

                default:
                    // Reports whatever followed t6_4 when it was neither eof nor x6.
                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found.", ErrorLevel.NotLL1Rule, 0, t.StartPos, t.StartPos, t.Length));
                    break;
            }

            // Widens the range of the N6_3, N6_3X or N6_4 node that called this rule, which then
            // passes it upward on its own return.
            parent.Token.UpdateRange(current.Token);
        }

    }
}
