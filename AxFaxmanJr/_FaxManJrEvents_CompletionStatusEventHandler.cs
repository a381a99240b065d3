/*
 * Handler signature for the completion-status event, taking sender and event data.
 */
namespace AxFaxmanJr
{

    public delegate void _FaxManJrEvents_CompletionStatusEventHandler(object sender, _FaxManJrEvents_CompletionStatusEvent e);
}
