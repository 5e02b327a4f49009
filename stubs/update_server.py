# Stand-in for the update server: serves stubs/updateserver over HTTP on 127.0.0.1 as <UpdateUrl>/fileconnect/...
import functools, http.server, os, sys

folder = os.path.join(os.path.dirname(os.path.abspath(__file__)), "updateserver")
handler = functools.partial(http.server.SimpleHTTPRequestHandler, directory=folder)
http.server.ThreadingHTTPServer(("127.0.0.1", int(sys.argv[1]) if len(sys.argv) > 1 else 8080), handler).serve_forever()
