// Stands in for the HTML document interfaces (mshtml) that the subscription check reads its answer
// from. The browser stand-in (SHDocVw) always refuses, so no document is ever made.
namespace mshtml
{
    public interface IHTMLElement
    {
        string innerText { get; set; }
    }

    public interface HTMLDocument
    {
        IHTMLElement body { get; }
    }
}
