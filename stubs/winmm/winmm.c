/*
 * Stand-in for winmm.dll, the Windows multimedia timer library, which Linux lacks.
 * Built with gcc into libwinmm.so, which Mono loads for EllaTia's Declare ... Lib "winmm.dll".
 * Only the members EllaTia calls: timeBeginPeriod, timeEndPeriod, timeSetEvent, timeKillEvent.
 * Each timer is a thread that calls its TimeProc after uDelay ms, and every uDelay ms after that
 * while TIME_PERIODIC is set.
 */
#include <errno.h>
#include <pthread.h>
#include <stdlib.h>
#include <time.h>

#define TIME_PERIODIC 1
#define TIMERR_NOERROR 0
#define TIMERR_NOCANDO 97

typedef void (*TimeProc)(int uID, int uMsg, int dwUser, int dw1, int dw2);

struct timer {
    int id;
    int delay;
    int periodic;
    int running;
    TimeProc proc;
    int user;
    struct timer *next;
};

static pthread_mutex_t timers_lock = PTHREAD_MUTEX_INITIALIZER;
static struct timer *timers;
static int last_id;

/* Takes a timer off the list; the caller holds timers_lock. */
static void unlink_timer(struct timer *t)
{
    struct timer **p;
    for (p = &timers; *p; p = &(*p)->next) {
        if (*p == t) {
            *p = t->next;
            return;
        }
    }
}

static int is_running(struct timer *t)
{
    int running;
    pthread_mutex_lock(&timers_lock);
    running = t->running;
    pthread_mutex_unlock(&timers_lock);
    return running;
}

static void *timer_thread(void *arg)
{
    struct timer *t = arg;
    struct timespec due, now;

    clock_gettime(CLOCK_MONOTONIC, &due);
    for (;;) {
        due.tv_nsec += (long)(t->delay % 1000) * 1000000L;
        due.tv_sec += t->delay / 1000 + due.tv_nsec / 1000000000L;
        due.tv_nsec %= 1000000000L;
        /* A late callback moves the next one on, rather than sending a burst to catch up. */
        clock_gettime(CLOCK_MONOTONIC, &now);
        if (now.tv_sec > due.tv_sec || (now.tv_sec == due.tv_sec && now.tv_nsec > due.tv_nsec))
            due = now;
        while (clock_nanosleep(CLOCK_MONOTONIC, TIMER_ABSTIME, &due, NULL) == EINTR)
            ;
        if (!is_running(t))
            break;
        t->proc(t->id, 0, t->user, 0, 0);
        if (!t->periodic)
            break;
    }

    pthread_mutex_lock(&timers_lock);
    if (t->running) {
        t->running = 0;
        unlink_timer(t);
    }
    pthread_mutex_unlock(&timers_lock);
    free(t);
    return NULL;
}

int timeBeginPeriod(int uPeriod)
{
    (void)uPeriod;
    return TIMERR_NOERROR;
}

int timeEndPeriod(int uPeriod)
{
    (void)uPeriod;
    return TIMERR_NOERROR;
}

int timeSetEvent(int uDelay, int uResolution, TimeProc lpTimeProc, int dwUser, int fuEvent)
{
    struct timer *t;
    pthread_t thread;
    int id;

    (void)uResolution;
    if (lpTimeProc == NULL || uDelay < 1)
        return 0;
    t = calloc(1, sizeof *t);
    if (t == NULL)
        return 0;
    t->delay = uDelay;
    t->periodic = (fuEvent & TIME_PERIODIC) != 0;
    t->running = 1;
    t->proc = lpTimeProc;
    t->user = dwUser;

    pthread_mutex_lock(&timers_lock);
    t->id = id = ++last_id;
    t->next = timers;
    timers = t;
    if (pthread_create(&thread, NULL, timer_thread, t) != 0) {
        unlink_timer(t);
        pthread_mutex_unlock(&timers_lock);
        free(t);
        return 0;
    }
    pthread_detach(thread);
    pthread_mutex_unlock(&timers_lock);
    return id;
}

/* Stops the timer without waiting for a callback that is running: that callback may be the one
 * that asks the UI thread to stop, and the UI thread would then wait on it. */
int timeKillEvent(int uID)
{
    struct timer *t;
    int result = TIMERR_NOCANDO;

    pthread_mutex_lock(&timers_lock);
    for (t = timers; t; t = t->next) {
        if (t->id == uID) {
            t->running = 0;
            unlink_timer(t);
            result = TIMERR_NOERROR;
            break;
        }
    }
    pthread_mutex_unlock(&timers_lock);
    return result;
}
