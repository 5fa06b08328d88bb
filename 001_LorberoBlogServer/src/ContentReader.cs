using System;
using Lorbero.BlogServer.Interfaces;

namespace Lorbero.BlogServer
{
    /// <summary>
    /// Holds one document string and cuts text between marker pairs out of it.
    /// </summary>
    public class ContentReader : IContentReader
    {
		protected string documentContext;
		
		/// <summary>
		/// Leaves the context null, so ReadContent throws until SetContext is called.
		/// </summary>
		public ContentReader()
        {
        }
		
		// Constructor
		public ContentReader(string context)
		{
		    this.documentContext = context;
		}
		
		// Method to set document context. Used especially in Unit testing. 
		// Otherwise context is set by constructor. 
		public void SetContext(string context)
		{
		    this.documentContext = context;
		}
			
		// Method to return document context
		public string GetContext()
            {
		  return this.documentContext;	
            }

		// Method for reading substring from document context
		// substring is based on position of content in the document
		// content is identified by starting and ending tags
		//
		// Method returns substring without tags.
		//
		// Example:
		// given document is 
		// <startingTag>Hello World!</endTag>
		//
		// method returns "Hello World!"
		// without starting and ending tags
		public string ReadContent(string startingTag, string endTag)
        {
            // throw exception if documentContext is not defined
            if (string.IsNullOrWhiteSpace(documentContext))
	    {
                // Null, empty or whitespace-only context always throws, before the tags are
                // checked.
                throw new InvalidOperationException("Document context is not set. ");
            }

            // if starting tag or end tag is empty, 
            // return empty result
            if (string.IsNullOrWhiteSpace(startingTag) || 
                string.IsNullOrWhiteSpace(endTag))
            {
                return string.Empty;
            }
            
            // if document context does not contain starting tag or end tag, 
            // return empty result
            if (!documentContext.Contains(startingTag) || 
                !documentContext.Contains(endTag))
            {
                // A tag present only in the wrong order still passes this check; the position test
                // below handles it.
                return string.Empty;
            }

            // start position of content is position of starting tag
            int startPosition = documentContext.IndexOf(startingTag);
            // end position is position of end tag after the starting tag
            int endPosition = documentContext.IndexOf(endTag, startPosition + startingTag.Length);

            // if start position of content is greater than end position
            // return empty result
            if (startPosition > endPosition)
            {
                // The end tag is only searched after the starting tag, so an end tag found only
                // earlier gives -1 here and lands in this branch; only the first starting tag is
                // used.
                return string.Empty;
            }
            
            // real start position of content is 
            // start position of starting tag +
            // length of starting tag
            startPosition = startPosition + startingTag.Length;


            // length of content substring is 
            // end position of content - 
            // real start position of content
            int length = endPosition - startPosition;
            // Example: "<a>Hi</b>" with "<a>" and "</b>" gives start 0, end 5, real start 3,
            // length 2, "Hi". Adjacent tags give length 0 and an empty string.
            return documentContext.Substring(startPosition, length);
        }
    }
}
