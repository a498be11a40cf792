/*
 * Turns an HTML string into plain text by parsing it with HtmlAgilityPack and walking the node
 * tree depth-first. ConvertTo handles one node and ConvertContentTo recurses into its children,
 * both writing into the same TextWriter. Comments, text inside script and style, and text nodes
 * that hold only whitespace are dropped. Entities are decoded, and only p elements add a line
 * break.
 */
using System;
using System.IO;
using HtmlAgilityPack;

namespace Lanveren.BusinessObject.Utilities.Utility
{
    /// <summary>
    /// ConvertToHtml
    /// </summary>
    public class HtmlToText
    {
        /// <summary>
        /// Example: "&lt;p&gt;a &amp;amp; b&lt;/p&gt;&lt;p&gt;c&lt;/p&gt;" yields "\r\na &amp;
        /// b\r\nc". The break is written as each paragraph opens, so the output begins with one.
        /// </summary>
        public string ConvertHtml(string html)
        {
            HtmlDocument doc = new HtmlDocument();
            doc.LoadHtml(html);
            StringWriter sw = new StringWriter();
            ConvertTo(doc.DocumentNode, sw);
            sw.Flush();
            return sw.ToString();

        }
        public void ConvertTo(HtmlNode node, TextWriter outText)
        {
            switch (node.NodeType)
            {
                case HtmlNodeType.Comment:
                    // don't output comments
                    break;

                case HtmlNodeType.Document:
                    ConvertContentTo(node, outText);
                    break;

                case HtmlNodeType.Text:
                    // script and style must not be output
                    string parentName = node.ParentNode.Name;
                    if ((parentName == "script") || (parentName == "style"))
                        break;

                    // get text
                    string html = ((HtmlTextNode)node).Text;

                    // is it in fact a special closing node output as text?
                    if (HtmlNode.IsOverlappedClosingElement(html))
                        break;

                    // check the text is meaningful and not a bunch of whitespaces
                    if (html.Trim().Length > 0)
                    {
                        outText.Write(HtmlEntity.DeEntitize(html));
                    }
                    break;

                case HtmlNodeType.Element:
                    // Elements other than p add no separator, so "<b>x</b> <i>y</i>" becomes "xy"
                    // because the space between them is a text node with only whitespace.
                    switch (node.Name)
                    {
                        case "p":
                            // treat paragraphs as crlf
                            outText.Write("\r\n");
                            break;
                    }

                    if (node.HasChildNodes)
                    {
                        ConvertContentTo(node, outText);
                    }
                    break;
            }
        }

        private void ConvertContentTo(HtmlNode node, TextWriter outText)
        {
            foreach (HtmlNode subnode in node.ChildNodes)
            {
                ConvertTo(subnode, outText);
            }
        }
    }
}
