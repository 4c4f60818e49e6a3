/*
 * Recursive-descent routines build a parse tree for two families of rules: one entered at
 * ParseN3_7 whose every path ends in ParseN3_9X1 or ParseN3_9X2, and one entered at ParseGet4 that
 * requires t4 and then descends through ParseN4_1 to ParseN4_3 and on into ParseN4_4 and
 * ParseN4_5. Each method attaches a new node to its parent, peeks at the next token to choose an
 * alternative, consumes one terminal as a child node and calls the method for the next rule. A
 * scanned token of the wrong type adds a Structure error and stops that method early, while a
 * peeked token outside the expected set adds a NotLL1Rule error without consuming input. When a
 * method completes, its node's span is merged into the parent's token, so ranges grow from the
 * leaves upward. In the three-way rules, the x3 or x4 branch leads to an "X" rule that offers the
 * other two alternatives in swapped order and no second x3 or x4.
 */
using System;

namespace TinyPG
{
    public partial class Parser
    {
        /// <summary>
        /// Entry of the 3-series: t3_7 leads to ParseN3_8, t3_8 to ParseN3_9, and x3 to ParseN3_7X.
        /// No method in this series calls back up the chain, so a successful parse consumes one
        /// token per call and ends at a leaf rule. For the input t3_7 t3_9 eof the tree is
        /// N3_7[t3_7, N3_8[t3_9, N3_9X2[eof]]]: ParseN3_8 sees t3_9 and goes straight to
        /// ParseN3_9X2.
        /// </summary>
        private void ParseN3_7(ParseNode parent)
        {
            Token t;
            ParseNode n;

            // The node joins the parent's children before any of its own children are parsed, so
            // the tree lists rules in input order and every nested call attaches beneath this
            // node. Its token starts as whatever the scanner returns for the rule type and is
            // widened by each token consumed below.
            var node = parent.CreateNode(scanner.GetToken(TokenType.N3_7), "N3_7");
            parent.Nodes.Add(node);
        
            // LookAhead only peeks, so choosing a branch consumes nothing; the consuming Scan in
            // the chosen case must name the same type that was peeked.
            t = scanner.LookAhead(TokenType.t3_7, TokenType.t3_8, TokenType.x3);
            switch(t.Type)
            {
                case TokenType.t3_7:
                    // Scan is asked for the type LookAhead reported, and the check after it still
                    // compares types, so a token of another type is treated as a structural error
                    // and is not ignored.
                    t = scanner.Scan(TokenType.t3_7);
                    n = node.CreateNode(t, t.ToString());
                    // Widening the node's range with every consumed terminal is what lets the
                    // final UpdateRange on the parent cover the whole matched text.
                    node.Token.UpdateRange(t);
                    node.Nodes.Add(n);
                    // The mismatched token has already been added as a child, so the error node
                    // stays visible in the tree; the early return also skips the parent range
                    // update at the end of the method.
                    if (t.Type != TokenType.t3_7)
                    {
                        // Newlines are removed from the token text so the message stays on one
                        // line; the position arguments are all taken from the offending token.
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t3_7, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    // The t3_7 branch hands the rest of the input to ParseN3_8, which adds its own
                    // node under this one.
                    ParseN3_8(node);
                    break;
                case TokenType.t3_8:
                    t = scanner.Scan(TokenType.t3_8);
                    n = node.CreateNode(t, t.ToString());
                    node.Token.UpdateRange(t);
                    node.Nodes.Add(n);
                    if (t.Type != TokenType.t3_8)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t3_8, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    ParseN3_9(node);
                    break;
                // After x3 the choice moves to ParseN3_7X, which accepts only t3_8 or t3_7; a
                // second x3 at this point falls into that method's NotLL1Rule error.
                case TokenType.x3:
                    t = scanner.Scan(TokenType.x3);
                    n = node.CreateNode(t, t.ToString());
                    node.Token.UpdateRange(t);
                    node.Nodes.Add(n);
                    if (t.Type != TokenType.x3)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.x3, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    ParseN3_7X(node);
                    break;
                // No case matched, so nothing is consumed: the error is recorded, the method still
                // merges its range into the parent, and the caller carries on with the same next
                // token.
                default:
                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found.", ErrorLevel.NotLL1Rule, 0, t.StartPos, t.StartPos, t.Length));
                    break;
            }
            // Reached on success and on the NotLL1Rule path, but not after a Structure error's
            // early return.
            parent.Token.UpdateRange(node.Token);
        }

        /// <summary>
        /// Alternative rule reached only after x3 in ParseN3_7. It offers the same two
        /// continuations as ParseN3_7 in swapped order: t3_8 then ParseN3_9, or t3_7 then
        /// ParseN3_8. For x3 t3_8 t3_9 eof the path is N3_7, N3_7X, N3_9, N3_9X2.
        /// </summary>
        private void ParseN3_7X(ParseNode parent)
        {
            Token t;
            ParseNode n;

            var node = parent.CreateNode(scanner.GetToken(TokenType.N3_7X), "N3_7X");
            parent.Nodes.Add(node);
        
            // x3 is not in this set, so a peeked x3 lands in the default case as a NotLL1Rule
            // error.
            t = scanner.LookAhead(TokenType.t3_8, TokenType.t3_7);
            switch(t.Type)
            {
                case TokenType.t3_8:
                    t = scanner.Scan(TokenType.t3_8);
                    n = node.CreateNode(t, t.ToString());
                    node.Token.UpdateRange(t);
                    node.Nodes.Add(n);
                    if (t.Type != TokenType.t3_8)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t3_8, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    // Same target as the t3_8 branch of ParseN3_7, so both routes build identical
                    // subtrees below this node.
                    ParseN3_9(node);
                    break;
                case TokenType.t3_7:
                    t = scanner.Scan(TokenType.t3_7);
                    n = node.CreateNode(t, t.ToString());
                    node.Token.UpdateRange(t);
                    node.Nodes.Add(n);
                    if (t.Type != TokenType.t3_7)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t3_7, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    ParseN3_8(node);
                    break;
                default:
                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found.", ErrorLevel.NotLL1Rule, 0, t.StartPos, t.StartPos, t.Length));
                    break;
            }
            parent.Token.UpdateRange(node.Token);
        }

        /// <summary>
        /// Middle rule of the 3-series: t3_8 leads to ParseN3_9, t3_9 skips ParseN3_9 and ends
        /// directly in ParseN3_9X2, and x3 defers to ParseN3_8X. For t3_8 x3 t3_9 the tree is
        /// N3_8[t3_8, N3_9[x3, N3_9X1[t3_9]]].
        /// </summary>
        private void ParseN3_8(ParseNode parent)
        {
            Token t;
            ParseNode n;

            var node = parent.CreateNode(scanner.GetToken(TokenType.N3_8), "N3_8");
            parent.Nodes.Add(node);
        
            // The three peeked types match the three cases below; any other token reaches the
            // default error.
            t = scanner.LookAhead(TokenType.t3_8, TokenType.t3_9, TokenType.x3);
            switch(t.Type)
            {
                case TokenType.t3_8:
                    t = scanner.Scan(TokenType.t3_8);
                    n = node.CreateNode(t, t.ToString());
                    node.Token.UpdateRange(t);
                    node.Nodes.Add(n);
                    if (t.Type != TokenType.t3_8)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t3_8, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    ParseN3_9(node);
                    break;
                case TokenType.t3_9:
                    t = scanner.Scan(TokenType.t3_9);
                    n = node.CreateNode(t, t.ToString());
                    node.Token.UpdateRange(t);
                    node.Nodes.Add(n);
                    if (t.Type != TokenType.t3_9)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t3_9, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    // t3_9 here is followed straight by the leaf rule, so after t3_9 only eof or
                    // x3 can complete this branch.
                    ParseN3_9X2(node);
                    break;
                case TokenType.x3:
                    t = scanner.Scan(TokenType.x3);
                    n = node.CreateNode(t, t.ToString());
                    node.Token.UpdateRange(t);
                    node.Nodes.Add(n);
                    if (t.Type != TokenType.x3)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.x3, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    // x3 moves to ParseN3_8X, which gives the same two continuations as this
                    // method without a further x3.
                    ParseN3_8X(node);
                    break;
                default:
                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found.", ErrorLevel.NotLL1Rule, 0, t.StartPos, t.StartPos, t.Length));
                    break;
            }
            parent.Token.UpdateRange(node.Token);
        }

        /// <summary>
        /// Alternative rule reached only after x3 in ParseN3_8, with the order of its two
        /// alternatives reversed.
        /// </summary>
        private void ParseN3_8X(ParseNode parent)
        {
            Token t;
            ParseNode n;

            var node = parent.CreateNode(scanner.GetToken(TokenType.N3_8X), "N3_8X");
            parent.Nodes.Add(node);
        
            // A t3_9 here is followed by N3_9X2, as in N3_8.
            t = scanner.LookAhead(TokenType.t3_9, TokenType.t3_8);
            switch(t.Type)
            {
                case TokenType.t3_9:
                    t = scanner.Scan(TokenType.t3_9);
                    n = node.CreateNode(t, t.ToString());
                    node.Token.UpdateRange(t);
                    node.Nodes.Add(n);
                    if (t.Type != TokenType.t3_9)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t3_9, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    ParseN3_9X2(node);
                    break;
                case TokenType.t3_8:
                    t = scanner.Scan(TokenType.t3_8);
                    n = node.CreateNode(t, t.ToString());
                    node.Token.UpdateRange(t);
                    node.Nodes.Add(n);
                    if (t.Type != TokenType.t3_8)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t3_8, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    // t3_8 takes the same continuation as the t3_8 branch of ParseN3_8.
                    ParseN3_9(node);
                    break;
                default:
                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found.", ErrorLevel.NotLL1Rule, 0, t.StartPos, t.StartPos, t.Length));
                    break;
            }
            parent.Token.UpdateRange(node.Token);
        }

        /// <summary>
        /// Last branching rule of the 3-series: t3_9 leads to ParseN3_9X2, x3 to ParseN3_9X1. Both
        /// targets are leaf rules, so every path through here consumes exactly two tokens when it
        /// succeeds, for example t3_9 then eof, or x3 then t3_9.
        /// </summary>
        private void ParseN3_9(ParseNode parent)
        {
            Token t;
            ParseNode n;

            var node = parent.CreateNode(scanner.GetToken(TokenType.N3_9), "N3_9");
            parent.Nodes.Add(node);
        
            // Only two alternatives and no X variant; unlike the three-way rules, x3 here leads to
            // a leaf rule.
            t = scanner.LookAhead(TokenType.t3_9, TokenType.x3);
            switch(t.Type)
            {
                case TokenType.t3_9:
                    t = scanner.Scan(TokenType.t3_9);
                    n = node.CreateNode(t, t.ToString());
                    node.Token.UpdateRange(t);
                    node.Nodes.Add(n);
                    if (t.Type != TokenType.t3_9)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t3_9, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    ParseN3_9X2(node);
                    break;
                case TokenType.x3:
                    t = scanner.Scan(TokenType.x3);
                    n = node.CreateNode(t, t.ToString());
                    node.Token.UpdateRange(t);
                    node.Nodes.Add(n);
                    if (t.Type != TokenType.x3)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.x3, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    // After x3 the leaf rule accepts eof or t3_9, so x3 can never be followed by
                    // another x3 here.
                    ParseN3_9X1(node);
                    break;
                default:
                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found.", ErrorLevel.NotLL1Rule, 0, t.StartPos, t.StartPos, t.Length));
                    break;
            }
            parent.Token.UpdateRange(node.Token);
        }

        /// <summary>
        /// Leaf rule of the 3-series reached after x3 in ParseN3_9: it consumes one eof or t3_9
        /// token and calls no further rule.
        /// </summary>
        private void ParseN3_9X1(ParseNode parent)
        {
            Token t;
            ParseNode n;

            var node = parent.CreateNode(scanner.GetToken(TokenType.N3_9X1), "N3_9X1");
            parent.Nodes.Add(node);
        
            // eof is peeked like any other terminal, so an unexpected end of input is reported by
            // the default case rather than being skipped.
            t = scanner.LookAhead(TokenType.eof, TokenType.t3_9);
            switch(t.Type)
            {
                case TokenType.eof:
                    // The eof token is consumed and added as a child, so a parse ending here
                    // records end of input in the tree.
                    t = scanner.Scan(TokenType.eof);
                    n = node.CreateNode(t, t.ToString());
                    node.Token.UpdateRange(t);
                    node.Nodes.Add(n);
                    if (t.Type != TokenType.eof)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.eof, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    // Nothing follows the terminal, so this branch ends the chain of nested calls.
                    break;
                case TokenType.t3_9:
                    t = scanner.Scan(TokenType.t3_9);
                    n = node.CreateNode(t, t.ToString());
                    node.Token.UpdateRange(t);
                    node.Nodes.Add(n);
                    if (t.Type != TokenType.t3_9)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t3_9, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    // t3_9 closes this rule without requiring eof afterwards; any tokens left over
                    // are for the callers to handle.
                    break;
                default:
                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found.", ErrorLevel.NotLL1Rule, 0, t.StartPos, t.StartPos, t.Length));
                    break;
            }
            parent.Token.UpdateRange(node.Token);
        }

        /// <summary>
        /// Leaf rule reached after t3_9 in ParseN3_8, ParseN3_8X or ParseN3_9: it consumes one eof
        /// or x3 token and calls no further rule.
        /// </summary>
        private void ParseN3_9X2(ParseNode parent)
        {
            Token t;
            ParseNode n;

            var node = parent.CreateNode(scanner.GetToken(TokenType.N3_9X2), "N3_9X2");
            parent.Nodes.Add(node);
        
            // Here x3 is accepted as a final token, unlike ParseN3_9X1, which accepts t3_9 in its
            // place.
            t = scanner.LookAhead(TokenType.eof, TokenType.x3);
            switch(t.Type)
            {
                case TokenType.eof:
                    t = scanner.Scan(TokenType.eof);
                    n = node.CreateNode(t, t.ToString());
                    node.Token.UpdateRange(t);
                    node.Nodes.Add(n);
                    if (t.Type != TokenType.eof)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.eof, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    break;
                case TokenType.x3:
                    t = scanner.Scan(TokenType.x3);
                    n = node.CreateNode(t, t.ToString());
                    node.Token.UpdateRange(t);
                    node.Nodes.Add(n);
                    if (t.Type != TokenType.x3)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.x3, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    // As with the eof branch, nothing is parsed after x3 in this rule.
                    break;
                default:
                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found.", ErrorLevel.NotLL1Rule, 0, t.StartPos, t.StartPos, t.Length));
                    break;
            }
            parent.Token.UpdateRange(node.Token);
        }

        /// <summary>
        /// Entry of the 4-series: t4 is required with no lookahead or alternatives, and ParseN4_1
        /// then parses the rest under this node.
        /// </summary>
        private void ParseGet4(ParseNode parent)
        {
            Token t;
            ParseNode n;

            var node = parent.CreateNode(scanner.GetToken(TokenType.Get4), "Get4");
            parent.Nodes.Add(node);
        
            // Scan is called directly without a LookAhead, so a missing t4 is reported as a
            // Structure error and not as a NotLL1Rule error.
            t = scanner.Scan(TokenType.t4);
            n = node.CreateNode(t, t.ToString());
            node.Token.UpdateRange(t);
            node.Nodes.Add(n);
            if (t.Type != TokenType.t4)
            {
                tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t4, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                // Returning here means ParseN4_1 is never called and this node's range is not
                // merged into the parent.
                return;
            }
            // For t4 t4_1 t4_3 … the tree begins Get4[t4, N4_1[t4_1, N4_2[t4_3, N4_4[…]]]].
            ParseN4_1(node);
            parent.Token.UpdateRange(node.Token);
        }

        /// <summary>
        /// First branching rule of the 4-series, built like ParseN3_7: t4_1 leads to ParseN4_2,
        /// t4_2 skips ahead to ParseN4_3, and x4 defers to ParseN4_1X.
        /// </summary>
        private void ParseN4_1(ParseNode parent)
        {
            Token t;
            ParseNode n;

            var node = parent.CreateNode(scanner.GetToken(TokenType.N4_1), "N4_1");
            parent.Nodes.Add(node);
        
            // The peeked set matches the three cases; any other type, including eof, reaches the
            // default error.
            t = scanner.LookAhead(TokenType.t4_1, TokenType.t4_2, TokenType.x4);
            switch(t.Type)
            {
                case TokenType.t4_1:
                    t = scanner.Scan(TokenType.t4_1);
                    n = node.CreateNode(t, t.ToString());
                    node.Token.UpdateRange(t);
                    node.Nodes.Add(n);
                    if (t.Type != TokenType.t4_1)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t4_1, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    ParseN4_2(node);
                    break;
                case TokenType.t4_2:
                    t = scanner.Scan(TokenType.t4_2);
                    n = node.CreateNode(t, t.ToString());
                    node.Token.UpdateRange(t);
                    node.Nodes.Add(n);
                    if (t.Type != TokenType.t4_2)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t4_2, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    // t4_2 jumps one rule ahead, the same target ParseN4_2 reaches with its own
                    // t4_2 branch.
                    ParseN4_3(node);
                    break;
                case TokenType.x4:
                    t = scanner.Scan(TokenType.x4);
                    n = node.CreateNode(t, t.ToString());
                    node.Token.UpdateRange(t);
                    node.Nodes.Add(n);
                    if (t.Type != TokenType.x4)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.x4, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    // x4 moves to ParseN4_1X, which offers t4_2 or t4_1 but not another x4.
                    ParseN4_1X(node);
                    break;
                default:
                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found.", ErrorLevel.NotLL1Rule, 0, t.StartPos, t.StartPos, t.Length));
                    break;
            }
            parent.Token.UpdateRange(node.Token);
        }

        /// <summary>
        /// Alternative rule reached only after x4 in ParseN4_1: t4_2 leads to ParseN4_3 and t4_1 to
        /// ParseN4_2, the same continuations as ParseN4_1 in reversed order.
        /// </summary>
        private void ParseN4_1X(ParseNode parent)
        {
            Token t;
            ParseNode n;

            var node = parent.CreateNode(scanner.GetToken(TokenType.N4_1X), "N4_1X");
            parent.Nodes.Add(node);
        
            // x4 is absent from this set, so x4 x4 is reported as a NotLL1Rule error at the second
            // x4.
            t = scanner.LookAhead(TokenType.t4_2, TokenType.t4_1);
            switch(t.Type)
            {
                case TokenType.t4_2:
                    t = scanner.Scan(TokenType.t4_2);
                    n = node.CreateNode(t, t.ToString());
                    node.Token.UpdateRange(t);
                    node.Nodes.Add(n);
                    if (t.Type != TokenType.t4_2)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t4_2, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    ParseN4_3(node);
                    break;
                case TokenType.t4_1:
                    t = scanner.Scan(TokenType.t4_1);
                    n = node.CreateNode(t, t.ToString());
                    node.Token.UpdateRange(t);
                    node.Nodes.Add(n);
                    if (t.Type != TokenType.t4_1)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t4_1, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    ParseN4_2(node);
                    break;
                default:
                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found.", ErrorLevel.NotLL1Rule, 0, t.StartPos, t.StartPos, t.Length));
                    break;
            }
            parent.Token.UpdateRange(node.Token);
        }

        /// <summary>
        /// Second 4-series rule: t4_2 leads to ParseN4_3, t4_3 to ParseN4_4, and x4 to ParseN4_2X.
        /// Each three-way rule in this series pairs its own terminal with the next rule and the
        /// following terminal with the rule after that.
        /// </summary>
        private void ParseN4_2(ParseNode parent)
        {
            Token t;
            ParseNode n;

            var node = parent.CreateNode(scanner.GetToken(TokenType.N4_2), "N4_2");
            parent.Nodes.Add(node);
        
            // The same three-way choice as ParseN4_1, shifted one step along the series.
            t = scanner.LookAhead(TokenType.t4_2, TokenType.t4_3, TokenType.x4);
            switch(t.Type)
            {
                case TokenType.t4_2:
                    t = scanner.Scan(TokenType.t4_2);
                    n = node.CreateNode(t, t.ToString());
                    node.Token.UpdateRange(t);
                    node.Nodes.Add(n);
                    if (t.Type != TokenType.t4_2)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t4_2, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    ParseN4_3(node);
                    break;
                case TokenType.t4_3:
                    t = scanner.Scan(TokenType.t4_3);
                    n = node.CreateNode(t, t.ToString());
                    node.Token.UpdateRange(t);
                    node.Nodes.Add(n);
                    if (t.Type != TokenType.t4_3)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t4_3, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    ParseN4_4(node);
                    break;
                case TokenType.x4:
                    t = scanner.Scan(TokenType.x4);
                    n = node.CreateNode(t, t.ToString());
                    node.Token.UpdateRange(t);
                    node.Nodes.Add(n);
                    if (t.Type != TokenType.x4)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.x4, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    // x4 defers to ParseN4_2X, which accepts t4_3 or t4_2 only.
                    ParseN4_2X(node);
                    break;
                default:
                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found.", ErrorLevel.NotLL1Rule, 0, t.StartPos, t.StartPos, t.Length));
                    break;
            }
            parent.Token.UpdateRange(node.Token);
        }

        /// <summary>
        /// Alternative rule reached only after x4 in ParseN4_2: t4_3 leads to ParseN4_4 and t4_2 to
        /// ParseN4_3, ParseN4_2's first two alternatives in reversed order.
        /// </summary>
        private void ParseN4_2X(ParseNode parent)
        {
            Token t;
            ParseNode n;

            var node = parent.CreateNode(scanner.GetToken(TokenType.N4_2X), "N4_2X");
            parent.Nodes.Add(node);
        
            // x4 is not offered here, so a second x4 in a row is an error.
            t = scanner.LookAhead(TokenType.t4_3, TokenType.t4_2);
            switch(t.Type)
            {
                case TokenType.t4_3:
                    t = scanner.Scan(TokenType.t4_3);
                    n = node.CreateNode(t, t.ToString());
                    node.Token.UpdateRange(t);
                    node.Nodes.Add(n);
                    if (t.Type != TokenType.t4_3)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t4_3, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    ParseN4_4(node);
                    break;
                case TokenType.t4_2:
                    t = scanner.Scan(TokenType.t4_2);
                    n = node.CreateNode(t, t.ToString());
                    node.Token.UpdateRange(t);
                    node.Nodes.Add(n);
                    if (t.Type != TokenType.t4_2)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t4_2, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    // t4_2 reaches the same continuation as the t4_2 branch of ParseN4_2.
                    ParseN4_3(node);
                    break;
                default:
                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found.", ErrorLevel.NotLL1Rule, 0, t.StartPos, t.StartPos, t.Length));
                    break;
            }
            parent.Token.UpdateRange(node.Token);
        }

        /// <summary>
        /// Third 4-series rule: t4_3 leads to ParseN4_4, t4_4 to ParseN4_5, and x4 to ParseN4_3X.
        /// For t4_4 the tree under this node is N4_3[t4_4, N4_5[…]].
        /// </summary>
        private void ParseN4_3(ParseNode parent)
        {
            Token t;
            ParseNode n;

            var node = parent.CreateNode(scanner.GetToken(TokenType.N4_3), "N4_3");
            parent.Nodes.Add(node);
        
            // Three peeked types, one per case; anything else is consumed by no branch and
            // reported as a NotLL1Rule error.
            t = scanner.LookAhead(TokenType.t4_3, TokenType.t4_4, TokenType.x4);
            switch(t.Type)
            {
                case TokenType.t4_3:
                    t = scanner.Scan(TokenType.t4_3);
                    n = node.CreateNode(t, t.ToString());
                    node.Token.UpdateRange(t);
                    node.Nodes.Add(n);
                    if (t.Type != TokenType.t4_3)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t4_3, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    ParseN4_4(node);
                    break;
                case TokenType.t4_4:
                    t = scanner.Scan(TokenType.t4_4);
                    n = node.CreateNode(t, t.ToString());
                    node.Token.UpdateRange(t);
                    node.Nodes.Add(n);
                    if (t.Type != TokenType.t4_4)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t4_4, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    // t4_4 skips ParseN4_4 and hands the remaining input to ParseN4_5.
                    ParseN4_5(node);
                    break;
                case TokenType.x4:
                    t = scanner.Scan(TokenType.x4);
                    n = node.CreateNode(t, t.ToString());
                    node.Token.UpdateRange(t);
                    node.Nodes.Add(n);
                    if (t.Type != TokenType.x4)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.x4, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    // x4 moves to ParseN4_3X, which gives t4_4 or t4_3 without a further x4.
                    ParseN4_3X(node);
                    break;
                default:
                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found.", ErrorLevel.NotLL1Rule, 0, t.StartPos, t.StartPos, t.Length));
                    break;
            }
            parent.Token.UpdateRange(node.Token);
        }

        /// <summary>
        /// Alternative rule reached only after x4 in ParseN4_3: t4_4 leads to ParseN4_5 and t4_3 to
        /// ParseN4_4, the same continuations as ParseN4_3 with the order reversed.
        /// </summary>
        private void ParseN4_3X(ParseNode parent)
        {
            Token t;
            ParseNode n;

            var node = parent.CreateNode(scanner.GetToken(TokenType.N4_3X), "N4_3X");
            parent.Nodes.Add(node);
        
            // x4 is not listed, so it reaches the default case without being consumed.
            t = scanner.LookAhead(TokenType.t4_4, TokenType.t4_3);
            switch(t.Type)
            {
                case TokenType.t4_4:
                    t = scanner.Scan(TokenType.t4_4);
                    n = node.CreateNode(t, t.ToString());
                    node.Token.UpdateRange(t);
                    node.Nodes.Add(n);
                    if (t.Type != TokenType.t4_4)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t4_4, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    ParseN4_5(node);
                    break;
                case TokenType.t4_3:
                    t = scanner.Scan(TokenType.t4_3);
                    n = node.CreateNode(t, t.ToString());
                    node.Token.UpdateRange(t);
                    node.Nodes.Add(n);
                    if (t.Type != TokenType.t4_3)
                    {
                        tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found. Expected " + TokenType.t4_3, ErrorLevel.Structure, 0, t.StartPos, t.StartPos, t.Length));
                        return;
                    }
                    ParseN4_4(node);
                    break;
                default:
                    tree.Errors.Add(new ParseError("Unexpected token '" + t.Text.Replace("\n", "") + "' found.", ErrorLevel.NotLL1Rule, 0, t.StartPos, t.StartPos, t.Length));
                    break;
            }
            // Merging here is what carries the span of everything below ParseN4_3X up through
            // ParseN4_3 and its callers to Get4's node.
            parent.Token.UpdateRange(node.Token);
        }
    }

}
