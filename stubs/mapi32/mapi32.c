/* Stand-in for Windows' Simple MAPI library (MAPI32.DLL), which cannot be had here. Its
 * MAPISendMail writes out the message it is given as the mail program's new-message window
 * would show it: one "To: " line per recipient, the subject and the body. */
#include <stdio.h>
#include <stdint.h>

typedef struct {
    unsigned int reserved;
    unsigned int recipClass;
    char *name;
    char *address;
    unsigned int eIDSize;
    void *entryID;
} MapiRecipDesc;

typedef struct {
    unsigned int reserved;
    char *subject;
    char *noteText;
    char *messageType;
    char *dateReceived;
    char *conversationID;
    unsigned int flags;
    MapiRecipDesc *originator;
    unsigned int recipCount;
    MapiRecipDesc *recips;
    unsigned int fileCount;
    void *files;
} MapiMessage;

unsigned int MAPISendMail(uintptr_t session, uintptr_t uiParam, MapiMessage *message,
                          unsigned int flags, unsigned int reserved)
{
    unsigned int i;
    for (i = 0; i < message->recipCount; i++)
        printf("To: %s\n", message->recips[i].name);
    printf("Subject: %s\n", message->subject ? message->subject : "");
    printf("%s\n", message->noteText ? message->noteText : "");
    fflush(stdout);
    return 0;
}
