/* Stand-in for acad.exe's exported acedPostCommand: passes the posted expression on to the acad
 * stand-in's command queue (the host registers its callback through acadSetPostCommand). */
typedef int (*post_fn)(const char *);
static post_fn post_cb;
void acadSetPostCommand(post_fn f) { post_cb = f; }
int acedPostCommand(const char *expr) { return post_cb ? post_cb(expr) : 0; }
