# Stand-in for the measuring device on COM1: a pseudo-terminal that answers "A1"/"A2" queries with B1-/B2- lines from a file, each ended by ETX.
"""Usage: python3 serial-device.py REPLIES_FILE [PATH]

PATH (default: $TALRETOR_COM1) becomes a symlink to the pseudo-terminal's slave side, which the
kernel32 stand-in opens for COM1. The process id is printed; SIGTERM removes the symlink.
"A1" is answered with the next line of REPLIES_FILE that starts "B1-", "A2" with the next "B2-"
line; each kind starts over when used up. CR, LF, ETX and other bytes between queries are ignored.
"""
import os
import signal
import sys
import tty

ETX = b"\x03"


def main():
	if len(sys.argv) < 2:
		sys.exit(__doc__)
	path = sys.argv[2] if len(sys.argv) > 2 else os.environ.get("TALRETOR_COM1")
	if not path:
		sys.exit("no PATH given and TALRETOR_COM1 is not set")
	with open(sys.argv[1], encoding="latin-1") as f:
		lines = [l.rstrip("\r\n") for l in f]
	replies = {k: [l for l in lines if l.startswith(k + "-")] for k in ("B1", "B2")}
	turn = {"B1": 0, "B2": 0}

	master, slave = os.openpty()	# the slave stays open here so the pty never hangs up
	tty.setraw(slave)
	if os.path.lexists(path):
		os.unlink(path)
	os.symlink(os.ttyname(slave), path)

	def stop(signum, frame):
		if os.path.islink(path):
			os.unlink(path)
		sys.exit(0)
	signal.signal(signal.SIGTERM, stop)
	signal.signal(signal.SIGINT, stop)
	print(os.getpid(), flush=True)

	pending = b""
	while True:
		pending += os.read(master, 256)
		while True:
			i1, i2 = pending.find(b"A1"), pending.find(b"A2")
			found = [i for i in (i1, i2) if i >= 0]
			if not found:
				pending = pending[-1:]	# an "A" may wait for its digit
				break
			i = min(found)
			kind = "B1" if i == i1 else "B2"
			pending = pending[i + 2:]
			if replies[kind]:
				reply = replies[kind][turn[kind] % len(replies[kind])]
				turn[kind] += 1
				os.write(master, reply.encode("latin-1") + ETX)


if __name__ == "__main__":
	main()
